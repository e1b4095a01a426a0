' Writes the presentation's main HTML page and a companion launch.html through the single
' XmlTextWriter held in mWriter. Compose opens the writer on mFilename and writes the head. It
' then writes one positioned block per supported event, in the order the event collection
' enumerates them, followed by a pointer block and a script that starts the video. After that it
' closes the file and calls WriteLaunchFile, which reopens mWriter on launch.html in the same
' folder. The element helpers append into whatever element is open, so they only work while
' Compose has the body open. ResizeLayer turns layer regions from percentages into pixels before
' any style is written.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports raltadex.Layout.Layer
Imports raltadex.Events.ImageEvent

Namespace Strategies
	Friend Class RealOneCompositor
		Implements Strategies.Compositor

		''' <summary>
		''' Path of the main page; WriteLaunchFile and WriteTextElement take its folder as the
		''' output folder.
		''' </summary>
		Private mFilename As String
		Private mAppProxy As Application.ApplicationProxy
		''' <summary>
		''' Shared by Compose, WriteLaunchFile and every element helper. It points at the main page
		''' until Compose closes it, and at launch.html afterwards.
		''' </summary>
		Private mWriter As System.Xml.XmlTextWriter
	    ''' <summary>
	    ''' When True, the video is started by bare file name whatever the broadcast setting.
	    ''' </summary>
	    Private mLocal As Boolean
		
        Public Sub New(ByVal Filename As String, ByVal local As Boolean)
			mFilename = Filename
			mAppProxy = Application.ApplicationProxy.GetInstance
            mLocal = local
		End Sub

		Public Sub Compose() Implements Strategies.Compositor.Compose
			' UTF8Encoding built without arguments writes no byte-order mark. WriteStartDocument
			' is never called, so no XML declaration is written either, and the file starts
			' directly with the html tag.
			mWriter = New Xml.XmlTextWriter(mFilename, New System.Text.UTF8Encoding)
			mWriter.Formatting = Formatting.Indented

			mWriter.WriteStartElement("html")

			' head ######

			mWriter.WriteStartElement("head")

			mWriter.WriteStartElement("title")
			mWriter.WriteString(mAppProxy.GetClipInfo(Job.EncodingJob.ClipInfoType.Title))
			' WriteFullEndElement forces a separate closing tag; WriteEndElement on an empty
			' element would emit a self-closed title or script tag, which HTML parsers do not
			' treat as closed.
			mWriter.WriteFullEndElement()

			mWriter.WriteStartElement("script")
			mWriter.WriteAttributeString("src", "js/mm_include.js")
			mWriter.WriteAttributeString("type", "text/javascript")
			mWriter.WriteFullEndElement()

			' Closes head, so body follows at the same level inside html.
			mWriter.WriteEndElement()

			' body ######

			mWriter.WriteStartElement("body")

			' Events
            Dim oEvent As System.Collections.IEnumerator = mAppProxy.Events.GetEnumerator
            ' Events of any type other than these five produce no output.
            While oEvent.MoveNext
                If TypeOf oEvent.Current Is raltadex.Events.ImageEvent Then
                    WriteImageElement(CType(oEvent.Current, raltadex.Events.ImageEvent))
                ElseIf TypeOf oEvent.Current Is raltadex.Events.PdfEvent Then
                    ' PDF events end up in WriteURLElement, so they produce the same iframe block
                    ' as a URL event.
                    WritePdfElement(CType(oEvent.Current, raltadex.Events.PdfEvent))
                ElseIf TypeOf oEvent.Current Is raltadex.Events.TextEvent Then
                    WriteTextElement(CType(oEvent.Current, raltadex.Events.TextEvent))
                ElseIf TypeOf oEvent.Current Is raltadex.Events.FlashEvent Then
                    WriteFlashElement(CType(oEvent.Current, raltadex.Events.FlashEvent))
                ElseIf TypeOf oEvent.Current Is raltadex.Events.URLEvent Then
                    WriteURLElement(CType(oEvent.Current, raltadex.Events.URLEvent))
                End If
            End While

			' Pointer
			WritePointerElement()
			
			' Real object
            Dim f As New FileInfo(mAppProxy.OutputVideoFile)
	        ' Local output, and online output without broadcasting, both pass the bare file name
	        ' to PlayRelVideo. Only broadcasting builds an absolute address from the broadcast
	        ' URL, project name and file name. Both functions are called by name; the only script
	        ' the head loads is js/mm_include.js, which the site maps copy into place.
	        If mLocal Then
	            mWriter.WriteStartElement("script")
	            mWriter.WriteString("PlayRelVideo('" & f.Name & "');")
	            mWriter.WriteFullEndElement()
            Else
	            If mAppProxy.BroadcastEnabled Then
	                mWriter.WriteStartElement("script")
	                mWriter.WriteString("PlayAbsVideo('" & mAppProxy.BroadcastURL & "/" & mAppProxy.ProjectName & "/" & f.Name & "');")
	                mWriter.WriteFullEndElement()
	            Else
	                mWriter.WriteStartElement("script")
	                mWriter.WriteString("PlayRelVideo('" & f.Name & "');")
	                mWriter.WriteFullEndElement()
	            End If
	        End If

			' Closes body, then html.
			mWriter.WriteEndElement()
			mWriter.WriteEndElement()

			mWriter.Flush()
			' The file must be closed before WriteLaunchFile replaces mWriter; otherwise this
			' file's handle would be left open.
			mWriter.Close()

            WriteLaunchFile()
		End Sub

        ''' <summary>
        ''' Writes launch.html beside the main page: a hidden ActiveX object plus a start link that
        ''' asks that object to open index.html from the same folder in the player's browser.
        ''' PreviewPublisher previews this file for the RealOne type.
        ''' </summary>
        Sub WriteLaunchFile()

            Dim f As New FileInfo(mFilename)
            mWriter = New Xml.XmlTextWriter(f.DirectoryName & "\launch.html", New System.Text.UTF8Encoding)
            mWriter.Formatting = Formatting.Indented

            mWriter.WriteStartElement("html")

            ' Head
            mWriter.WriteStartElement("head")

            mWriter.WriteStartElement("title")
            mWriter.WriteString(mAppProxy.GetClipInfo(Job.EncodingJob.ClipInfoType.Title))
            mWriter.WriteFullEndElement()

            mWriter.WriteStartElement("script")
            mWriter.WriteAttributeString("language", "javascript")
            ' Captures the page's own location as a string for BrowserLink to trim.
            mWriter.WriteString("var path = new String(document.location);")
            ' Source: http://service.real.com/help/library/guides/realone/ProductionGuide/HTML/htmfiles/activex.htm
            mWriter.WriteString("function BrowserLink(URL){")
            ' path.length - 11 cuts the 11 characters of "launch.html" off the end, leaving the
            ' folder URL, so a location ending in /show/launch.html opens /show/index.html. This
            ' holds only while the file keeps exactly that name.
            mWriter.WriteString("RealOneActiveXObject.OpenURLInPlayerBrowser(path.substring(0, path.length - 11) + URL);")
            mWriter.WriteString("}")
            mWriter.WriteFullEndElement()
            mWriter.WriteEndElement()

            ' Body
            mWriter.WriteStartElement("body")

            ' Real object
            mWriter.WriteStartElement("object")
            ' The id must match the object name used in BrowserLink's script; a width and height
            ' of zero keep the control out of sight.
            mWriter.WriteAttributeString("id", "RealOneActiveXObject")
            mWriter.WriteAttributeString("width", "0")
            mWriter.WriteAttributeString("height", "0")
            mWriter.WriteAttributeString("classid", "CLSID:FDC7A535-4070-4B92-A0EA-D9994BCC0DC5")
            mWriter.WriteFullEndElement()

            mWriter.WriteStartElement("a")
            mWriter.WriteAttributeString("href", "#")
            ' href "#" keeps the link from navigating on its own; the click handler does the
            ' navigation.
            mWriter.WriteAttributeString("OnClick", "BrowserLink('index.html');")
            mWriter.WriteString("start")
            mWriter.WriteFullEndElement()

            mWriter.WriteEndElement()
            mWriter.WriteEndElement()

            mWriter.Flush()
            mWriter.Close()

        End Sub

        ''' <summary>
        ''' Emits an object element with a nested embed, both given the same source and pixel size,
        ''' so the movie plays through whichever of the two the browser handles.
        ''' </summary>
        Sub WriteFlashElement(ByVal e As raltadex.Events.FlashEvent)

            mAppProxy.DefaultLayout.SetCurrent(mAppProxy.Layout)

            Dim l As raltadex.Layout.Layer = ResizeLayer(e.Layer)

            mWriter.WriteStartElement("div")
            mWriter.WriteAttributeString("id", e.Name)
            mWriter.WriteAttributeString("style", LayerStyleToString(l, True))

            mWriter.WriteStartElement("object")
            mWriter.WriteAttributeString("classid", "clsid:D27CDB6E-AE6D-11cf-96B8-444553540000")
            mWriter.WriteAttributeString("codebase", "http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=6,0,29,0")
            mWriter.WriteAttributeString("width", l.Region.Width)
            mWriter.WriteAttributeString("height", l.Region.Height)

            mWriter.WriteStartElement("param")
            mWriter.WriteAttributeString("name", "movie")
            ' A non-empty URL wins over the local path, here and in the other element writers.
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
            mWriter.WriteAttributeString("width", l.Region.Width)
            mWriter.WriteAttributeString("height", l.Region.Height)
            mWriter.WriteEndElement()

            ' Closes object, then the layer div.
            mWriter.WriteEndElement()
            mWriter.WriteEndElement()

        End Sub

        ''' <summary>
        ''' Shows the event's page in a borderless, scrolling iframe sized to the layer in pixels.
        ''' </summary>
        Sub WriteURLElement(ByVal e As raltadex.Events.URLEvent)

            Dim l As raltadex.Layout.Layer = ResizeLayer(e.Layer)

            mWriter.WriteStartElement("div")
            mWriter.WriteAttributeString("id", e.Name)
            mWriter.WriteAttributeString("style", LayerStyleToString(l, True))

            mWriter.WriteStartElement("iframe")
            mWriter.WriteAttributeString("name", "iframe_" & e.Name)
            If e.File.URL <> "" Then
                mWriter.WriteAttributeString("src", e.File.URL)
            Else
                mWriter.WriteAttributeString("src", e.File.Path)
            End If
            mWriter.WriteAttributeString("width", l.Region.Width)
            mWriter.WriteAttributeString("height", l.Region.Height)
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

        ''' <summary>
        ''' Writes an outer positioned div, an inner div at its origin with the same size, and the
        ''' img inside; the img gets explicit width and height only when image resizing is on.
        ''' </summary>
        Sub WriteImageElement(ByVal e As raltadex.Events.ImageEvent)

            Dim l As raltadex.Layout.Layer = ResizeLayer(e.Layer)

            mWriter.WriteStartElement("div")
            mWriter.WriteAttributeString("id", e.Name)
            mWriter.WriteAttributeString("style", LayerStyleToString(l, True))

            mWriter.WriteStartElement("div")
            mWriter.WriteAttributeString("id", "content")
            mWriter.WriteAttributeString("style", InnerLayerStyleToString(l, True))

            mWriter.WriteStartElement("img")
            mWriter.WriteAttributeString("name", "content_" & e.Name)
            If e.File.URL <> "" Then
                mWriter.WriteAttributeString("src", e.File.URL)
            Else
                mWriter.WriteAttributeString("src", e.File.Path)
            End If

            ' The image size is read from e.File.Path even when src uses the URL, so a local file
            ' must exist at that path.
            If Application.ApplicationProxy.GetInstance.ImageEventsDoResize Then

                Dim b As Bitmap = New Bitmap(e.File.Path)
                Dim aspect As Object = b.Width / b.Height

                Dim width As Object = b.Width
                Dim height As Object = b.Height

                ' Images larger than the region in either dimension are scaled to fit while
                ' keeping their aspect ratio; smaller ones keep their own size. For 800x400
                ' (aspect 2) in a 300x200 region, 200*2=400 exceeds 300, so width becomes 300 and
                ' height 0.75*200=150. For 400x800 (aspect 0.5), 200*0.5=100 fits, so height
                ' becomes 200 and width 100.
                If width > l.Region.Width Or height > l.Region.Height Then
                    If aspect > 1 Then
                        If l.Region.Height * aspect > l.Region.Width Then
                            width = l.Region.Height * aspect
                            Dim ratio As Double = l.Region.Width / width
                            width = l.Region.Width
                            height = ratio * l.Region.Height
                        Else
                            height = l.Region.Height
                            width = height * aspect
                        End If
                    Else
                        If l.Region.Height * aspect > l.Region.Width Then
                            width = l.Region.Height * aspect
                            Dim ratio As Double = l.Region.Width / width
                            width = l.Region.Width
                            height = ratio * l.Region.Height
                        Else
                            height = l.Region.Height
                            width = height * aspect
                        End If
                    End If
                End If

                ' CInt rounds the scaled sizes to whole pixels.
                mWriter.WriteAttributeString("width", CInt(width))
                mWriter.WriteAttributeString("height", CInt(height))

                ' Disposing the Bitmap releases the lock it keeps on the image file while it
                ' lives.
                b.Dispose()
            End If

            ' Closes img, then the inner div, then the outer div.
            mWriter.WriteEndElement()
            mWriter.WriteEndElement()

            mWriter.WriteEndElement()

        End Sub

        ''' <summary>
        ''' Style for the inner box: placed at the outer box's origin with the layer's pixel size
        ''' and z-index, leaving visibility to the outer div.
        ''' </summary>
        Function InnerLayerStyleToString(ByVal l As raltadex.Layout.Layer, ByVal hidden As Boolean) As String

            Dim s As String

            s &= "position: relative; "
            s &= "left: 0; "
            s &= "top: 0;"
            s &= "width: " & l.Region.Width & "; "
            s &= "height: " & l.Region.Height & "; "
            s &= "z-index: " & l.ZIndex & "; "

            Return s

        End Function

        Sub WritePdfElement(ByVal e As raltadex.Events.PdfEvent)

            WriteURLElement(e)

        End Sub

        ''' <summary>
        ''' Saves the event's HTML into a contents folder beside the main page (LocalSiteMap creates
        ''' that folder) and points an iframe at it by relative path. Only the file name is kept, so
        ''' events whose HTML files share a name share one target path.
        ''' </summary>
        Sub WriteTextElement(ByVal e As raltadex.Events.TextEvent)

            Dim l As raltadex.Layout.Layer = ResizeLayer(e.Layer)

            Dim f As New FileInfo(mFilename)
            Dim htmlFilename As String = f.DirectoryName & "\contents\" & System.IO.Path.GetFileName(e.HTMLData.FileName)
            e.HTMLData.SaveToFile(htmlFilename)

            mWriter.WriteStartElement("div")
            mWriter.WriteAttributeString("id", e.Name)
            mWriter.WriteAttributeString("style", LayerStyleToString(l, True))

            mWriter.WriteStartElement("iframe")
            mWriter.WriteAttributeString("name", "iframe_" & e.Name)
            mWriter.WriteAttributeString("src", "contents\" & System.IO.Path.GetFileName(e.HTMLData.FileName))
            mWriter.WriteAttributeString("width", l.Region.Width)
            mWriter.WriteAttributeString("height", l.Region.Height)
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

        ''' <summary>
        ''' A small half-transparent box marked "+", placed at 0,0 and visible from the start,
        ''' unlike the layers.
        ''' </summary>
        Sub WritePointerElement()

            mWriter.WriteStartElement("div")
            mWriter.WriteAttributeString("id", "_pointer")
            mWriter.WriteAttributeString("style", "position: absolute;left: 0; top: 0; width: 6; height: 6; z-index: 1; visibility: visible; background-color: #ffffff; filter: alpha(opacity=50); moz-opacity: 0.5")
            mWriter.WriteString("+")
            mWriter.WriteFullEndElement()

        End Sub

        ''' <summary>
        ''' Position and size come from the already resized layer. Every call in this class passes
        ''' hidden True, so each event block is written hidden.
        ''' </summary>
        Function LayerStyleToString(ByVal l As raltadex.Layout.Layer, ByVal hidden As Boolean) As String

            Dim s As String

            s &= "position: absolute; "
            s &= "left: " & l.Region.Left & "; "
            s &= "top: " & l.Region.Top & ";"
            s &= "width: " & l.Region.Width & "; "
            s &= "height: " & l.Region.Height & "; "
            s &= "z-index: " & l.ZIndex & "; "
            If hidden Then
                s &= "visibility: hidden;"
            Else
                s &= "visibility: visible;"
            End If

            Return s

        End Function

        ''' <summary>
        ''' Treats the layer's region as percentages of the presentation size and returns a new
        ''' layer in pixels. For example, X 10 and Width 50 with a 640-pixel-wide presentation give
        ''' left 64 and width 320. The layer passed in is not changed here.
        ''' </summary>
        Function ResizeLayer(ByRef l As raltadex.Layout.Layer) As raltadex.Layout.Layer

            Dim r As Rectangle
            Dim s As Size = mAppProxy.GetPresentationSize

            r = New Rectangle( _
              (l.Region.X / 100) * s.Width, _
              (l.Region.Y / 100) * s.Height, _
              (l.Region.Width / 100) * s.Width, _
              (l.Region.Height / 100) * s.Height)

            Return New raltadex.Layout.Layer(l.Name, r, 0, "")

        End Function

    End Class

End Namespace
