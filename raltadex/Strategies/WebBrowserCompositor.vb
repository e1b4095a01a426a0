' Writes the presentation page to a file through an XmlTextWriter, so the HTML comes out as
' indented, well-formed XML. Compose writes the head, then walks the application's event list
' once, passing each image, PDF, text, Flash or URL event to its own writer method, and adds the
' video block last. All element methods write to the shared mWriter, which exists only during
' Compose. Each of them first scales its event's layer from percentages of the presentation size
' to pixels with ResizeLayer, then wraps its content in an absolutely positioned div.
Imports raltadex.Application.Project
Imports raltadex.Application.ApplicationProxy
Imports raltadex.Job.EncodingJob
Imports System.IO

Namespace Strategies

  Class WebBrowserCompositor
    Implements Compositor

    Private mFilename As String
    Private mAppProxy As raltadex.Application.ApplicationProxy
    Private mWriter As System.Xml.XmlTextWriter
    Private mChecker As clsEncodeUrl
    Private mLocal As Boolean

    ''' <summary>
    ''' When True, an image event becomes a div with the image as its CSS background instead of an
    ''' inner div holding an img; nothing in this class sets it.
    ''' </summary>
    Private mTestBackgroundImage As Boolean = False

    Sub New(ByVal Filename As String, ByVal local As Boolean)
      mFilename = Filename
      mAppProxy = Application.ApplicationProxy.GetInstance
      mLocal = local
    End Sub

    ''' <summary>
    ''' Opens, fills and closes the writer within this one call, so the element methods below can
    ''' only run from inside it.
    ''' </summary>
    Sub Compose() Implements Compositor.Compose
      Dim oEvent As IEnumerator
      ' The writer creates or overwrites the file at mFilename, and Indented formatting puts each
      ' element on its own line.
      mWriter = New Xml.XmlTextWriter(mFilename, New System.Text.UTF8Encoding)
      mWriter.Formatting = Xml.Formatting.Indented
      mWriter.WriteStartElement("html")
      mWriter.WriteStartElement("head")
      mWriter.WriteStartElement("title")
      mWriter.WriteString(mAppProxy.GetClipInfo(ClipInfoType.Title))
      mWriter.WriteFullEndElement()

      'charset
      mWriter.WriteStartElement("meta")
      mWriter.WriteAttributeString("http-equiv", "Content-Type")
      mWriter.WriteAttributeString("content", "text/html; charset=iso-8859-1")
      mWriter.WriteEndElement()

      'description
      mWriter.WriteStartElement("meta")
      mWriter.WriteAttributeString("name", "description")
      mWriter.WriteAttributeString("content", "WebTvProducer presentation")
      mWriter.WriteEndElement()

      'keywords
      mWriter.WriteStartElement("meta")
      mWriter.WriteAttributeString("name", "keywords")
      mWriter.WriteAttributeString("content", "WebTvProducer, Raltadex")
      mWriter.WriteEndElement()

      'Generator
      mWriter.WriteStartElement("meta")
      mWriter.WriteAttributeString("name", "generator")
      mWriter.WriteAttributeString("content", "WebTvProducer by Raltadex ")
      mWriter.WriteEndElement()

      'identifier-url
      mWriter.WriteStartElement("meta")
      mWriter.WriteAttributeString("name", "identifier-url")
      mWriter.WriteAttributeString("content", "http://www.webtvmaker.example/")
      mWriter.WriteEndElement()

      'reply-to
      mWriter.WriteStartElement("meta")
      mWriter.WriteAttributeString("name", "reply-to")
      mWriter.WriteAttributeString("content", "contact@webtvmaker.example")
      mWriter.WriteEndElement()

      'Scripts
      mWriter.WriteStartElement("script")
      ' A local publication references the script with a Windows path separator, any other target
      ' with a forward slash, as in a URL.
      If mAppProxy.PublicationTarget = PublicationType.Local Then
        mWriter.WriteAttributeString("src", "js\mm_include.js")
      Else
        mWriter.WriteAttributeString("src", "js/mm_include.js")
      End If
      mWriter.WriteAttributeString("type", "text/javascript")
      mWriter.WriteFullEndElement()
      mWriter.WriteEndElement()

      mWriter.WriteStartElement("body")
      ' Events are written in list order; an event of any other type produces no markup.
      oEvent = mAppProxy.Events.GetEnumerator
      While oEvent.MoveNext
        If TypeOf (oEvent.Current) Is Events.ImageEvent Then
          WriteImageElement(oEvent.Current)
        ElseIf TypeOf (oEvent.Current) Is Events.PdfEvent Then
          WritePdfElement(oEvent.Current)
        ElseIf TypeOf oEvent.Current Is Events.TextEvent Then
          WriteTextElement(oEvent.Current)
        ElseIf TypeOf oEvent.Current Is Events.FlashEvent Then
          WriteFlashElement(oEvent.Current)
        ElseIf TypeOf oEvent.Current Is Events.URLEvent Then
          WriteURLElement(oEvent.Current)
        End If
      End While

      WriteVideoElement()
      WritePointerElement()

      mWriter.WriteEndElement()

      mWriter.WriteEndElement()
      mWriter.Flush()
      mWriter.Close()
      ' This runs only after Close, so the file on disk already holds the complete page when its
      ' path is passed to Check.
      clsEncodeUrl.Check(mFilename)
    End Sub

    ''' <summary>
    ''' Writes a Start Presentation link whose javascript href calls video.DoPlay(), targeting
    ''' player_video.
    ''' </summary>
    Sub WriteLaunchVideoElement()
      mWriter.WriteStartElement("a")
      mWriter.WriteAttributeString("href", "javascript:video.DoPlay();")
      mWriter.WriteAttributeString("target", "player_video")
      mWriter.WriteString("Start Presentation")
      mWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Looks up the layout's video region, scales it to pixels and writes a visible div with three
    ''' plugin embeds for the output video's RAM file: the picture window at the region's size, plus
    ''' 30 by 30 play and stop buttons.
    ''' </summary>
    Sub WriteVideoElement()
      Dim layerVideo As Layout.Layer
      ' Makes the project's layout current before the video region is looked up by name.
      mAppProxy.DefaultLayout.SetCurrent(mAppProxy.Layout)
      layerVideo = mAppProxy.DefaultLayout.current.GetLayerByName(VIDEO_REGION_NAME)
      Dim layerVideoResized As Layout.Layer = ResizeLayer(layerVideo)
      Dim fileRam As FileInfo
      fileRam = New FileInfo(RamFileCompositor.GetRamFilename(mAppProxy.OutputVideoFile))

      mWriter.WriteStartElement("div")
      mWriter.WriteAttributeString("id", "video_layer")
      mWriter.WriteAttributeString("style", LayerStyleToString(layerVideoResized, False))

      mWriter.WriteStartElement("embed")
      ' Only the RAM file's name is used, so the page expects that file in a video folder beside
      ' the HTML file.
      mWriter.WriteAttributeString("src", "video/" & fileRam.Name)
      mWriter.WriteAttributeString("type", "audio/x-pn-realaudio-plugin")
      mWriter.WriteAttributeString("controls", "ImageWindow")
      mWriter.WriteAttributeString("width", layerVideoResized.Region.Width)
      mWriter.WriteAttributeString("height", layerVideoResized.Region.Height)
      mWriter.WriteAttributeString("autostart", "true")
      mWriter.WriteAttributeString("align", "absmiddle")
      ' All three embeds share this src and console value, which the plugin uses to link the
      ' picture window and both buttons to one playback.
      mWriter.WriteAttributeString("console", "video")
      mWriter.WriteEndElement()

      mWriter.WriteStartElement("embed")
      mWriter.WriteAttributeString("src", "video/" & fileRam.Name)
      mWriter.WriteAttributeString("type", "audio/x-pn-realaudio-plugin")
      mWriter.WriteAttributeString("controls", "Playbutton")
      mWriter.WriteAttributeString("width", 30)
      mWriter.WriteAttributeString("height", 30)
      mWriter.WriteAttributeString("autostart", "true")
      mWriter.WriteAttributeString("align", "absmiddle")
      mWriter.WriteAttributeString("console", "video")
      mWriter.WriteEndElement()

      mWriter.WriteStartElement("embed")
      mWriter.WriteAttributeString("src", "video/" & fileRam.Name)
      mWriter.WriteAttributeString("type", "audio/x-pn-realaudio-plugin")
      mWriter.WriteAttributeString("controls", "Stopbutton")
      mWriter.WriteAttributeString("width", 30)
      mWriter.WriteAttributeString("height", 30)
      mWriter.WriteAttributeString("autostart", "true")
      mWriter.WriteAttributeString("align", "absmiddle")
      mWriter.WriteAttributeString("console", "video")
      mWriter.WriteEndElement()

      mWriter.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Writes a hidden div holding an object element with a nested embed, both pointing at the same
    ''' movie and sized to the scaled layer.
    ''' </summary>
    Sub WriteFlashElement(ByVal e As Events.FlashEvent)
      mAppProxy.DefaultLayout.SetCurrent(mAppProxy.Layout)

      Dim layer As Layout.Layer = ResizeLayer(e.Layer)
      mWriter.WriteStartElement("div")
      mWriter.WriteAttributeString("id", e.Name)
      mWriter.WriteAttributeString("style", LayerStyleToString(layer, True))

      mWriter.WriteStartElement("object")
      mWriter.WriteAttributeString("classid", "clsid:D27CDB6E-AE6D-11cf-96B8-444553540000")
      mWriter.WriteAttributeString("codebase", "http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=6,0,29,0")
      mWriter.WriteAttributeString("width", layer.Region.Width)
      mWriter.WriteAttributeString("height", layer.Region.Height)

      mWriter.WriteStartElement("param")
      mWriter.WriteAttributeString("name", "movie")
      ' A non-empty URL takes precedence; otherwise the local file path is the movie source, and
      ' the embed below makes the same choice.
      If e.File.URL <> "" Then
        mWriter.WriteAttributeString("value", e.File.URL)
      Else
        mWriter.WriteAttributeString("value", e.File.Path)
      End If
      mWriter.WriteEndElement()

      mWriter.WriteStartElement("param")
      mWriter.WriteAttributeString("name", "quality")
      mWriter.WriteAttributeString("value", "high")
      mWriter.WriteEndElement()

      mWriter.WriteStartElement("embed")
      If e.File.URL <> "" Then
        mWriter.WriteAttributeString("src", e.File.URL)
      Else
        mWriter.WriteAttributeString("src", e.File.Path)
      End If
      mWriter.WriteAttributeString("quality", "high")
      mWriter.WriteAttributeString("pluginspace", "http://www.macromedia.com/go/getflashplayer")
      mWriter.WriteAttributeString("type", "application/x-shockwave-flash")
      mWriter.WriteAttributeString("width", layer.Region.Width)
      mWriter.WriteAttributeString("height", layer.Region.Height)
      mWriter.WriteEndElement()

      mWriter.WriteEndElement()


      mWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Shows the event's target in a borderless, scrollable iframe sized to the scaled layer,
    ''' inside a hidden div; PDF events reuse this method.
    ''' </summary>
    Sub WriteURLElement(ByVal e As Events.URLEvent)
      Dim layer As Layout.Layer = ResizeLayer(e.Layer)

      mWriter.WriteStartElement("div")
      mWriter.WriteAttributeString("id", e.Name)
      mWriter.WriteAttributeString("style", LayerStyleToString(layer, True))

      ' FRAME
      mWriter.WriteStartElement("iframe")
      mWriter.WriteAttributeString("name", "iframe_" & e.Name)

      ' Uses the URL when one is set, as URLTranslator does for events with a file path, and
      ' otherwise the raw path.
      If e.File.URL <> "" Then
        mWriter.WriteAttributeString("src", e.File.URL)
      Else
        mWriter.WriteAttributeString("src", e.File.Path)
      End If

      mWriter.WriteAttributeString("width", layer.Region.Width)
      mWriter.WriteAttributeString("height", layer.Region.Height)
      mWriter.WriteAttributeString("border", "0")
      mWriter.WriteAttributeString("marginwidth", "0")
      mWriter.WriteAttributeString("marginheight", "0")
      mWriter.WriteAttributeString("hspace", "0")
      mWriter.WriteAttributeString("vspace", "0")
      mWriter.WriteAttributeString("frameborder", "0")
      mWriter.WriteAttributeString("scrolling", "yes")
      ' WriteFullEndElement forces an explicit closing iframe tag, because HTML parsers do not
      ' treat a self-closing iframe as closed.
      mWriter.WriteFullEndElement()

      mWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes a hidden div for the image; in normal mode it holds an inner div and an img, which
    ''' can be sized to fit the layer.
    ''' </summary>
    Sub WriteImageElement(ByVal e As Events.ImageEvent)
      Dim layer As Layout.Layer = ResizeLayer(e.Layer)

      mWriter.WriteStartElement("div")
      mWriter.WriteAttributeString("id", e.Name)
      If Not mTestBackgroundImage Then 'Normal

        'style (layer)
        mWriter.WriteAttributeString("style", LayerStyleToString(layer, True))

        '  id: content
        mWriter.WriteStartElement("div")
        mWriter.WriteAttributeString("id", "content")

        '    style: position, left, top, width, height
        mWriter.WriteAttributeString("style", InnerLayerStyleToString(layer, True))

        mWriter.WriteStartElement("img")
        mWriter.WriteAttributeString("name", "content_" & e.Name)
        If e.File.URL <> "" Then
          mWriter.WriteAttributeString("src", e.File.URL)
        Else
          mWriter.WriteAttributeString("src", e.File.Path)
        End If

        ' The fit needs the image's pixel size, so the image is loaded from e.File.Path even when
        ' the src above is a URL; the Bitmap is disposed once the size attributes are written.
        If Application.ApplicationProxy.GetInstance.ImageEventsDoResize Then
          Dim imgSrc As Bitmap
          imgSrc = New Bitmap(e.File.Path)
          Dim imgSrcRatio As Object = imgSrc.Width / imgSrc.Height
          Dim fitRatio As Double
          Dim newWidth
          Dim newHeight

          newWidth = imgSrc.Width
          newHeight = imgSrc.Height
          ' An image that fits inside the layer keeps its own size. Otherwise, whatever its
          ' orientation, if layer height times ratio exceeds layer width, the width is set to the
          ' layer width and the height to width divided by ratio; if not, the height is set to the
          ' layer height and the width follows. Example: a 1600x900 image (ratio 1.78) in a
          ' 400x300 layer gives 533 > 400, so 400x225.
          If newWidth > layer.Region.Width Or newHeight > layer.Region.Height Then
            If imgSrcRatio > 1 Then
              If (layer.Region.Height * imgSrcRatio) > layer.Region.Width Then
                newWidth = layer.Region.Height * imgSrcRatio
                fitRatio = layer.Region.Width / newWidth
                newWidth = layer.Region.Width
                newHeight = fitRatio * layer.Region.Height
              Else
                newHeight = layer.Region.Height
                newWidth = newHeight * imgSrcRatio
              End If
            Else
              If (layer.Region.Height * imgSrcRatio) > layer.Region.Width Then
                newWidth = layer.Region.Height * imgSrcRatio
                fitRatio = layer.Region.Width / newWidth
                newWidth = layer.Region.Width
                newHeight = fitRatio * layer.Region.Height
              Else
                newHeight = layer.Region.Height
                newWidth = newHeight * imgSrcRatio
              End If
            End If
          End If
          ' CInt rounds to the nearest integer, and halves go to the even neighbour, so 212.5
          ' becomes 212.
          mWriter.WriteAttributeString("width", CInt(newWidth))
          mWriter.WriteAttributeString("height", CInt(newHeight))
          imgSrc.Dispose()

        End If

        'end content.img
        mWriter.WriteEndElement()
        'end content.div
        mWriter.WriteEndElement()

      Else 'Do not modify
        Dim layerStyle As String
        layerStyle = LayerStyleToString(layer, True)
        ' The background uses e.File.URL as it stands, with no fallback to the path.
        layerStyle &= LayerStyleAddBackgroundImage(e.File.URL)
        mWriter.WriteAttributeString("style", layerStyle)
        mWriter.WriteString("<!-- Do not modify -->")

      End If
      mWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' A PDF event is written exactly like a URL event: an iframe over the file's URL or path.
    ''' </summary>
    Sub WritePdfElement(ByVal e As Events.PdfEvent)
      WriteURLElement(e)
    End Sub


    ''' <summary>
    ''' Saves the event's HTML into a contents folder next to the output page, then frames that copy
    ''' in a hidden, scrollable iframe.
    ''' </summary>
    Sub WriteTextElement(ByVal e As Events.TextEvent)
      Dim layer As Layout.Layer = ResizeLayer(e.Layer)
      Dim fileInfo As New FileInfo(mFilename)
      Dim filename As String = fileInfo.DirectoryName & "\contents\" & Path.GetFileName(e.HTMLData.FileName)

      e.HTMLData.SaveToFile(filename)

      mWriter.WriteStartElement("div")
      mWriter.WriteAttributeString("id", e.Name)
      mWriter.WriteAttributeString("style", LayerStyleToString(layer, True))

      ' FRAME
      mWriter.WriteStartElement("iframe")
      mWriter.WriteAttributeString("name", "iframe_" & e.Name)
      ' This relative src matches the save location above, but it uses a backslash whatever the
      ' publication target.
      mWriter.WriteAttributeString("src", "contents\" & Path.GetFileName(e.HTMLData.FileName))
      mWriter.WriteAttributeString("width", layer.Region.Width)
      mWriter.WriteAttributeString("height", layer.Region.Height)
      mWriter.WriteAttributeString("border", "0")
      mWriter.WriteAttributeString("marginwidth", "0")
      mWriter.WriteAttributeString("marginheight", "0")
      mWriter.WriteAttributeString("hspace", "0")
      mWriter.WriteAttributeString("vspace", "0")
      mWriter.WriteAttributeString("frameborder", "0")
      mWriter.WriteAttributeString("scrolling", "yes")
      mWriter.WriteFullEndElement()

      mWriter.WriteEndElement()
    End Sub

    Sub WritePointerElement()
    End Sub

#Region " Layer styles "
    ''' <summary>
    ''' Builds inline CSS that places a layer at its region's left, top, width and height with its
    ''' z-index; the hidden flag chooses visibility hidden or visible.
    ''' </summary>
    Function LayerStyleToString(ByVal l As Layout.Layer, ByVal hidden As Boolean) As String
      Dim result As String
      result &= "position: absolute; "
      result &= "left: " & l.Region.Left & "; "
      result &= "top: " & l.Region.Top & ";"
      result &= "width: " & l.Region.Width & "; "
      result &= "height: " & l.Region.Height & "; "
      result &= "z-index: " & l.ZIndex & "; "
      If hidden Then
        result &= "visibility: hidden;"
      Else
        result &= "visibility: visible;"
      End If
      Return result
    End Function

    ''' <summary>
    ''' Uses the same size and z-index as LayerStyleToString, but positions the box relative at 0,0
    ''' so it starts at its parent's corner; it writes no visibility, so the box takes it from its
    ''' parent.
    ''' </summary>
    Function InnerLayerStyleToString(ByVal l As Layout.Layer, ByVal hidden As Boolean) As String
      Dim result As String
      result &= "position: relative; "
      result &= "left: 0; "
      result &= "top: 0;"
      result &= "width: " & l.Region.Width & "; "
      result &= "height: " & l.Region.Height & "; "
      result &= "z-index: " & l.ZIndex & "; "
      Return result
    End Function

    Function LayerStyleAddBackgroundImage(ByVal imgURL As String) As String
      Return "background-image: url(" & imgURL & "); background-repeat: repeat; background-position: 0 0;"
    End Function

#End Region

    ''' <summary>
    ''' Treats the layer's region as percentages of the presentation size and returns a new layer in
    ''' pixels. Example: for an 800x600 presentation, X 25, Y 10, width 50 and height 40 give left
    ''' 200, top 60, width 400 and height 240, each rounded to an Integer.
    ''' </summary>
    Shared Function ResizeLayer(ByRef l As Layout.Layer) As Layout.Layer
      Dim webPresentation As Size = Application.ApplicationProxy.GetInstance.GetPresentationSize

      Dim newLeft, newTop, newWidth, newHeight As Integer
      newLeft = (l.Region.X / 100) * webPresentation.Width
      newTop = (l.Region.Y / 100) * webPresentation.Height
      newWidth = (l.Region.Width / 100) * webPresentation.Width
      newHeight = (l.Region.Height / 100) * webPresentation.Height
      Dim newRegion As New Rectangle(newLeft, newTop, newWidth, newHeight)
      ' The result keeps only the source name and the scaled rectangle, passing 0 and an empty
      ' string for the other constructor arguments; the caller's layer is left unchanged.
      Return New Layout.Layer(l.Name, newRegion, 0, "")
    End Function

  End Class

End Namespace
