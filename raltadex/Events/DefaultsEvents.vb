' Defines small event types that add their own fields to the composed, URL and incrustation
' events. Each type has a default constructor and a copy constructor. Where a type defines Save,
' it first calls the base Save and then writes its own fields. Its Load reads them back through
' the same named keys and nested elements. TextIncrustationEvent also draws its text into a bitmap
' the size of the application's video and points its File at that bitmap.
Namespace Events
    ''' <summary>
    ''' Composed event that carries a call string and a target string. A new instance leaves both
    ''' empty, so CheckIt rejects it until they are filled.
    ''' </summary>
    <Serializable()> Public Class JavascriptEvent
        Inherits ComposedEvent
        Protected mJSCall As String
        Protected mTarget As String
        Public Sub New()
            ' A fresh instance fails CheckIt, since its name, call and target are all empty.
            MyBase.New("", 0.0, -1, Nothing)
            mJSCall = ""
            mTarget = ""
        End Sub
        Public Sub New(ByVal e As JavascriptEvent)
            MyBase.New(e)
            mJSCall = e.mJSCall
            mTarget = e.Target
        End Sub
        Public Sub New(ByVal Name As String, ByVal Begin As Double, ByVal JSCall As String, ByVal Target As String, Optional ByVal Length As Double = -1)
            MyBase.New(Name, Begin, Length, Nothing)
            mJSCall = JSCall
            mTarget = Target
        End Sub
        Public Property JSCall() As String
            Get
                Return mJSCall
            End Get
            Set(ByVal Value As String)
                mJSCall = Value
            End Set
        End Property
        Public Property Target() As String
            Get
                Return mTarget
            End Get
            Set(ByVal Value As String)
                mTarget = Value
            End Set
        End Property
        ''' <summary>
        ''' All three strings must be non-empty. And evaluates every operand, so for example a named
        ''' event with a call but an empty target returns False.
        ''' </summary>
        Public Overloads Function CheckIt() As Boolean
            Return (mName <> "") And (mJSCall <> "") And (mTarget <> "")
        End Function
        ''' <summary>
        ''' The two strings go after the base fields under the keys mTarget and mJSCall. Load reads
        ''' them by these same keys, so renaming one side stops saved data from loading.
        ''' </summary>
        Public Overloads Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter)
            MyBase.Save(manager)
            manager.Write("mTarget", mTarget)
            manager.Write("mJSCall", mJSCall)
        End Sub
        Public Overloads Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader)
            MyBase.Load(manager)
            mTarget = manager.ReadProperty("mTarget")
            mJSCall = manager.ReadProperty("mJSCall")
        End Sub
    End Class

    ''' <summary>
    ''' Adds nothing to URLEvent; saving, loading and CheckIt all come from it.
    ''' </summary>
    <Serializable()> Public Class PdfEvent : Inherits URLEvent
        'Name, file, Url.
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Accepts any URLEvent, so a plain URLEvent can become a PdfEvent. URLEvent's copy
        ''' constructor gives the copy a new LocalFile holding the same path and URL.
        ''' </summary>
        Public Sub New(ByVal e As URLEvent)
            MyBase.New(e)
        End Sub
        Public Sub New(ByVal Name As String, ByVal Begin As Double, ByVal File As fileutil.LocalFile, ByVal Layer As Layout.Layer, Optional ByVal Length As Double = -1)
            MyBase.New(Name, Begin, File, Layer, Length)
        End Sub
    End Class
    ''' <summary>
    ''' Incrustation whose image is made from text. Font, colours, position and rendering hint
    ''' describe the text, and an optional full-width banner in BannerColor is drawn behind it.
    ''' </summary>
    <Serializable()> Public Class TextIncrustationEvent : Inherits IncrustationEvent
        ''' <summary>
        ''' Banner margin above and below the text line, as a percent of the font height.
        ''' </summary>
        Public Const BANNER_BORDER_ON_FONT_SIZE_PERCENT As Single = 5
        Private mFontColor As Color
        Private mTextFont As Font
        Private mFontText As String
        Private mFontPosition As Point = New Point(1, 1)
        Private mFontRendering As System.Drawing.Text.TextRenderingHint
        Private mBannerEnabled As Boolean = False
        Private mBannerColor As System.Drawing.Color = New Color
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal e As TextIncrustationEvent)
            ' Goes through the field-by-field base constructor, which calls setDefaults. The copy
            ' therefore gets a new priority level from the shared counter, a tolerance of 1, and
            ' reset image position, stretch and resize values instead of e's.
            MyBase.New(e.Name, e.Begin, e.File, e.Transparent, e.Color, e.Length, e.Alpha)
            mFontColor = e.FontColor
            mTextFont = e.TextFont
            mFontText = e.FontText
            mFontPosition = e.FontPosition
            mFontRendering = e.FontRendering
            mBannerEnabled = e.mBannerEnabled
            mBannerColor = e.mBannerColor

        End Sub
        Public Property FontColor() As Color
            Get
                Return mFontColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                mFontColor = Value
            End Set
        End Property
        Public Property TextFont() As Font
            Get
                Return mTextFont
            End Get
            Set(ByVal Value As System.Drawing.Font)
                mTextFont = Value
            End Set
        End Property
        Public Property FontText() As String
            Get
                Return mFontText
            End Get
            Set(ByVal Value As String)
                mFontText = Value
            End Set
        End Property
        Public Property FontPosition() As Point
            Get
                Return mFontPosition
            End Get
            Set(ByVal Value As Point)
                mFontPosition = Value
            End Set
        End Property
        Public Property FontRendering() As System.Drawing.Text.TextRenderingHint
            Get
                Return mFontRendering
            End Get
            Set(ByVal Value As System.Drawing.Text.TextRenderingHint)
                mFontRendering = Value
            End Set
        End Property
        Public Property BannerEnabled() As Boolean
            Get
                Return mBannerEnabled
            End Get
            Set(ByVal Value As Boolean)
                mBannerEnabled = Value
            End Set
        End Property
        Public Property BannerColor() As Color
            Get
                Return mBannerColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not IsNothing(Value) Then
                    mBannerColor = Value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Checks the validity of the incrustation element prior to saving it
        ''' to the disk or integrating it within a time line. Usage is reserved for
        ''' the incrustation dialogs.
        ''' </summary>
        ''' <returns>TRUE if the incrustation event is valid.</returns>
        ''' <remarks></remarks>
        Public Overloads Function CheckIt() As Boolean
            ' Needs a name and a positive length. Unlike the base check, no file path is required,
            ' because SaveToFile sets the path itself.
            Return (mName <> "") And (mLength > 0)
        End Function
        ''' <summary>
        ''' For Text events which have to be represented as images, the image needs to be saved to the disk at
        ''' SaveProject time and at Produce time. This function save the text to an .bmp image on tha disk. The image
        '''is opaque.
        ''' </summary>
        ''' <param name="filename"></param>
        ''' <remarks></remarks>
        Public Sub SaveToFile(ByVal filename As String)
            Dim app As Application.ApplicationProxy = Application.ApplicationProxy.GetInstance()
            Dim fontSize As SizeF
            ' The bitmap has the application's video size, so FontPosition is measured in video
            ' pixels.
            Dim bm As New Bitmap(app.VideoFileWidth, app.VideoFileHeight)
            Dim gr As Graphics = Graphics.FromImage(bm)
            ' Color here is this event's inherited Color property, painted over the whole bitmap
            ' as its background.
            Dim backBrush As New SolidBrush(Color), bannerBrush As New SolidBrush(mBannerColor), fontBrush As New SolidBrush(mFontColor)

            gr.FillRectangle(backBrush, New Rectangle(0, 0, app.VideoFileWidth, app.VideoFileHeight))
            gr.TextRenderingHint = mFontRendering

            fontSize = New SizeF(app.VideoFileWidth, TextFont.Height)

            ' The banner spans the full width and adds a margin of 5% of the font height above and
            ' below the text. With a font height of 40 and FontPosition.Y of 100, the margin is 2,
            ' so the banner starts at 98, is 44 high and ends at 142.
            If mBannerEnabled Then gr.FillRectangle(bannerBrush, New Rectangle(0, CInt(mFontPosition.Y - fontSize.Height * TextIncrustationEvent.BANNER_BORDER_ON_FONT_SIZE_PERCENT / 100.0F), app.VideoFileWidth, CInt(fontSize.Height + fontSize.Height * TextIncrustationEvent.BANNER_BORDER_ON_FONT_SIZE_PERCENT / 100.0F * 2.0F)))
            gr.DrawString(FontText, TextFont, fontBrush, FontPosition.X, FontPosition.Y)

            ' The brushes, the graphics and the bitmap are released only after the file has been
            ' written.
            bm.Save(filename, System.Drawing.Imaging.ImageFormat.Bmp)
            backBrush.Dispose()
            bannerBrush.Dispose()
            fontBrush.Dispose()
            gr.Dispose()
            bm.Dispose()
            ' Points the event's File at the rendered bitmap, so later steps treat it like any
            ' other incrustation file.
            Me.mFile.Path = filename
        End Sub
        Public Overloads Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter)
            MyBase.Save(manager)
            ' The font is stored as its name, its style as an integer and its size. Load builds a
            ' new Font from these three values.
            manager.WriteStart("mFontName")
            manager.Write("Name", mTextFont.Name)
            manager.Write("Style", CInt(mTextFont.Style))
            manager.Write("Size", mTextFont.Size)
            manager.WriteEnd()
            manager.WriteStart("mFontColor")
            ' Only R, G and B are written for both colours. Load rebuilds each one with
            ' Color.FromArgb(r, g, b), which sets alpha to 255, so any transparency in a colour is
            ' lost on reload.
            manager.Write("R", mFontColor.R)
            manager.Write("G", mFontColor.G)
            manager.Write("B", mFontColor.B)
            manager.WriteEnd()
            manager.Write("mFontText", mFontText)
            manager.WriteStart("mFontPosition")
            manager.write("X", mFontPosition.X)
            manager.write("Y", mFontPosition.Y)
            manager.WriteEnd()
            manager.write("mFontRendering", CInt(mFontRendering))
            manager.write("mBannerEnabled", mBannerEnabled)
            manager.WriteStart("mBannerColor")
            manager.Write("R", mBannerColor.R)
            manager.Write("G", mBannerColor.G)
            manager.Write("B", mBannerColor.B)
            manager.WriteEnd()


        End Sub
        ''' <summary>
        ''' Walks the elements with the same names and in the same order that Save wrote them. Each
        ''' SetReadElement is paired with SetReadParentElement to return to the event level before
        ''' the next key is read.
        ''' </summary>
        Public Overloads Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader)
            MyBase.Load(manager)
            manager.SetReadElement("mFontName")
            ' The stored integer is converted back to FontStyle; for example, 3 gives Bold
            ' combined with Italic.
            Dim newFontStyle As System.Drawing.FontStyle = CInt(manager.ReadProperty("Style"))
            mTextFont = New Font(manager.ReadProperty("Name"), CSng(manager.ReadProperty("Size")), newFontStyle)
            manager.SetReadParentElement() 'to finish reading the font name

            manager.SetReadElement("mFontColor")
            mFontColor = Color.FromArgb(CInt(manager.ReadProperty("R")), CInt(manager.ReadProperty("G")), CInt(manager.ReadProperty("B")))
            manager.SetReadParentElement() 'to finish reading the font color

            mFontText = manager.ReadProperty("mFontText")
            manager.SetReadElement("mFontPosition")
            mFontPosition = New Point(CInt(manager.ReadProperty("X")), CInt(manager.ReadProperty("Y")))
            manager.SetReadParentElement() 'to finish reading the font position
            mFontRendering = CInt(manager.ReadProperty("mFontRendering"))
            mBannerEnabled = CBool(manager.ReadProperty("mBannerEnabled"))
            manager.SetReadElement("mBannerColor")
            mBannerColor = Color.FromArgb(CInt(manager.ReadProperty("R")), CInt(manager.ReadProperty("G")), CInt(manager.ReadProperty("B")))
            manager.SetReadParentElement()  'to finish reading the banner color
        End Sub
    End Class
    ''' <summary>
    ''' A URLEvent subtype with no fields of its own, like PdfEvent.
    ''' </summary>
    <Serializable()> Public Class ImageEvent
        Inherits URLEvent
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal e As URLEvent)
            MyBase.new(e)
        End Sub
        Public Sub New(ByVal Name As String, ByVal Begin As Double, ByVal File As fileutil.LocalFile, ByVal Layer As Layout.Layer, Optional ByVal Length As Double = -1)
            MyBase.New(Name, Begin, File, Layer, Length)
        End Sub
    End Class
    ''' <summary>
    ''' Script event that also carries a point, saved as X and Y inside an mPoint element.
    ''' </summary>
    <Serializable()> Public Class PointImageEvent
        Inherits JavascriptEvent
        Private mPoint As New Point
        Public Sub New()
            MyBase.New("", 0, "", "")
        End Sub
        Public Sub New(ByVal e As PointImageEvent)
            ' Rebuilds the event from e's properties, then takes e's Dependencies. The
            ' JavascriptEvent constructor used here passes Nothing to the base, so dependencies
            ' would otherwise not carry over.
            MyBase.New(e.Name, e.Begin, e.JSCall, e.Target, e.Length)
            mPoint = e.Point
            mDependencies = e.Dependencies
        End Sub
        Public Property Point() As Point
            Get
                Return mPoint
            End Get
            Set(ByVal Value As Point)
                mPoint = Value
            End Set
        End Property
        Public Overloads Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter)
            MyBase.Save(manager)
            manager.WriteStart("mPoint")
            manager.Write("X", mPoint.X)
            manager.Write("Y", mPoint.Y)
            manager.WriteEnd()
        End Sub
        Public Overloads Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader)
            MyBase.Load(manager)
            manager.SetReadElement("mPoint")
            mPoint = New Point(CType(manager.ReadProperty("X"), Integer), CInt(manager.ReadProperty("Y")))
            manager.SetReadParentElement() 'to finish reading the mpoint
        End Sub
    End Class
    ''' <summary>
    ''' Adds nothing to JavascriptEvent; its copy constructor copies the call and target through
    ''' JavascriptEvent's copy constructor.
    ''' </summary>
    <Serializable()> Public Class HilightTextEvent
        Inherits JavascriptEvent
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal e As HilightTextEvent)
            MyBase.New(e)
        End Sub
    End Class
End Namespace
