' Describes an image event: its file, a transparency flag with a colour and tolerance, alpha,
' position, optional stretch or resize, and a priority level. Priority levels come from a shared
' counter. Every constructor except the copy constructor takes the current counter value through
' setDefaults and then increments it. Load raises the counter above any level it reads, so events
' created after loading get higher levels than the loaded ones. Save and Load handle the fields in
' matching nested elements, and GetTmpImageResizedPath writes a scaled copy of the file to a
' temporary BMP.
Imports System.IO

Namespace Events
    <Serializable()> Public Class IncrustationEvent
        Inherits BaseEvent
        Protected mFile As fileutil.LocalFile
        Protected mTransparency As Boolean
        Protected mAlpha As Double
        Protected mColor As Color
        Protected mTolerance As Integer
        'images are resized when necessary and the flag is set to true
        'when an images is resized the new dimensions are saved in the mImageResizingDimension variable
        Protected mIsImageResized As Boolean
        Protected mImageResizingDimension As Point
        Protected mStretchImage As Boolean
        Protected mImagePosition As Point
        Protected mPriorityLevel As Integer
        ''' <summary>
        ''' Shared by all instances and holds the level the next new event receives. It starts at 1,
        ''' so the first event gets 1 and leaves the counter at 2.
        ''' </summary>
        Protected Shared mPriorityLevelInfoForAll As Integer = 1        'stores the current priority level; the real level is automatically generated and assigned to each

        Public Sub New()
            MyBase.new("", 0, -1)
            mFile = New fileutil.LocalFile()
            mTransparency = False
            mColor = Color.Blue
            mTolerance = 1
            mAlpha = 1
            setDefaults()
        End Sub

        Public Sub New(ByVal e As IncrustationEvent)
            ' Copies e's priority level instead of drawing a new one, so the copy and e have equal
            ' levels and the counter does not move. Unlike URLEvent's copy constructor, e.mFile is
            ' assigned directly instead of being used to build a new LocalFile.
            MyBase.new(e.Name, e.Begin, e.Length)
            mFile = e.mFile
            mTransparency = e.mTransparency
            mColor = e.mColor
            mTolerance = e.mTolerance
            mAlpha = e.mAlpha
            mImagePosition = e.mImagePosition
            mIsImageResized = e.mIsImageResized
            mImageResizingDimension = e.mImageResizingDimension
            mStretchImage = e.mStretchImage
            mPriorityLevel = e.mPriorityLevel
        End Sub
        Public Sub New(ByVal Name As String, ByVal Begin As Double, ByVal File As fileutil.LocalFile, ByVal Transparent As Boolean, ByVal Color As Color, Optional ByVal Length As Double = -1, Optional ByVal Alpha As Double = 1)
            MyBase.new(Name, Begin, Length)
            mFile = File
            mTransparency = Transparent
            mColor = Color
            mTolerance = 1
            mAlpha = Alpha
            setDefaults()
        End Sub

        Public Sub New(ByVal Name As String, ByVal Begin As Double, ByVal File As fileutil.LocalFile, Optional ByVal Length As Double = -1, Optional ByVal Tolerance As Integer = 1, Optional ByVal Alpha As Double = 1)
            MyBase.new(Name, Begin, Length)
            mFile = File
            mTransparency = False   'no transparency for the second constructor
            mColor = New Color
            mTolerance = Tolerance
            mAlpha = Alpha
            setDefaults()
        End Sub
        Private Sub setDefaults()
            mImagePosition = New Point(0, 0)
            mIsImageResized = False
            mStretchImage = False
            ' Take, then increment: with the counter at 5, this event gets 5 and the next new one
            ' gets 6.
            mPriorityLevel = mPriorityLevelInfoForAll
            mPriorityLevelInfoForAll = mPriorityLevelInfoForAll + 1
        End Sub
        Public Property File() As fileutil.LocalFile
            Get
                Return mFile
            End Get
            Set(ByVal Value As fileutil.LocalFile)
                mFile = Value
            End Set
        End Property
        Public Property Transparent() As Boolean
            Get
                Return mTransparency
            End Get
            Set(ByVal Value As Boolean)
                mTransparency = Value
            End Set
        End Property
        Public Property StretchImage() As Boolean
            Get
                Return mStretchImage
            End Get
            Set(ByVal Value As Boolean)
                mStretchImage = Value
            End Set
        End Property
        Public Property ImagePosition() As Point
            Get
                Return mImagePosition
            End Get
            Set(ByVal Value As Point)
                mImagePosition = Value
            End Set
        End Property
        Public Property Color() As Color
            Get
                Return mColor
            End Get
            Set(ByVal Value As Color)
                mColor = Value
            End Set
        End Property
        Public Property Alpha() As Double
            Get
                Return mAlpha
            End Get
            Set(ByVal Value As Double)
                mAlpha = Value
            End Set
        End Property
        Public Property Tolerance() As Integer
            Get
                Return mTolerance
            End Get
            Set(ByVal Value As Integer)
                mTolerance = Value
            End Set
        End Property
        Public Property IsImageResized() As Boolean
            Get
                Return mIsImageResized
            End Get
            Set(ByVal Value As Boolean)
                mIsImageResized = Value
            End Set
        End Property
        Public Property ImageResizingDimension() As Point
            Get
                Return mImageResizingDimension
            End Get
            Set(ByVal Value As Point)
                mImageResizingDimension = Value
            End Set
        End Property
        ''' <summary>
        ''' This function create a temporary resized image using the Image Resizing Dimension.  
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' Resize the image using the private variable mImageResizingDimension and return the path of a temp image (this info is used when saving at disk the project).
        ''' In this function the Bitmap objects are disposed only once the resized image is saved: if disposed before, FromImage will raise a
        ''' general exception error (which, under VS 2005, will not allow debug dialog).
        ''' We generate an exception at SaveProject time.
        ''' </remarks>
        Public Function GetTmpImageResizedPath() As String
            ' GetTempFileName creates an empty .tmp file and returns its path. The BMP is written
            ' over that file, so the returned name keeps the .tmp extension.
            Dim newName As String = System.IO.Path.GetTempFileName
            Dim bm As System.Drawing.Bitmap
            ' Image.FromFile keeps the source file open until bm is disposed at the end of this
            ' method.
            bm = CType(System.Drawing.Image.FromFile(Me.File.Path), System.Drawing.Bitmap)

            ' X is the width and Y the height. For example, a dimension of (320, 240) gives a 320
            ' by 240 copy scaled from the whole source image.
            Dim bitmapOutput As New Bitmap(bm, Me.mImageResizingDimension.X, Me.mImageResizingDimension.Y)
            Dim gr As Graphics = Graphics.FromImage(bitmapOutput)
            bitmapOutput.Save(newName, System.Drawing.Imaging.ImageFormat.Bmp)
            gr.Dispose()
            bitmapOutput.Dispose()
            bm.Dispose()

            Return newName

        End Function
        Public Property PriorityLevel() As Integer
            Get
                Return mPriorityLevel
            End Get
            Set(ByVal Value As Integer)
                mPriorityLevel = Value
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
            ' Name and file path must be non-empty and the length positive. A new event created
            ' with the default length of -1 fails until its length is set.
            Return Not (mName = "") _
                    And Not (mFile.Path = "") _
                    And (mLength > 0)
        End Function


        ''' <summary>
        ''' Declared Shadows rather than Overrides, so a call made through a BaseEvent reference
        ''' runs BaseEvent's Save and skips these fields.
        ''' </summary>
        Public Shadows Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter)
            MyBase.Save(manager)
            manager.writestart("mFile")
            mFile.save(manager)
            manager.writeend()
            manager.write("mTransparency", mTransparency)
            manager.write("mAlpha", mAlpha)

            manager.writestart("mColor")
            ' Alpha is not written. Load rebuilds the colour with FromArgb(r, g, b), which makes
            ' it fully opaque.
            manager.write("R", mColor.R)
            manager.write("G", mColor.G)
            manager.write("B", mColor.B)
            manager.writeend()
            manager.write("mTolerance", mTolerance)
            manager.write("mIsImageResized", mIsImageResized)

            ' Written even when the image is not resized, although Load reads it only when
            ' mIsImageResized is true.
            manager.writestart("mImageResizingDimension")
            manager.write("mImageResizingDimension.X", mImageResizingDimension.X)
            manager.write("mImageResizingDimension.Y", mImageResizingDimension.Y)
            manager.writeend()

            manager.write("mStretchImage", mStretchImage)
            manager.writestart("mImagePosition")
            manager.write("mImagePosition.X", mImagePosition.X)
            manager.write("mImagePosition.Y", mImagePosition.Y)
            manager.writeend()
            manager.write("mPriorityLevel", mPriorityLevel)
        End Sub
        Public Shadows Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader)
            MyBase.Load(manager)
            manager.setreadelement("mFile")
            ' A new LocalFile receives the loaded fields, so the LocalFile object held before the
            ' load is left unchanged.
            mFile = New raltadex.fileutil.LocalFile()
            mFile.Load(manager)
            manager.setreadparentelement()

            mTransparency = manager.ReadProperty("mTransparency")
            mAlpha = manager.ReadProperty("mAlpha")
            manager.setreadelement("mColor")
            mColor = Color.FromArgb(manager.ReadProperty("R"), manager.ReadProperty("G"), manager.ReadProperty("B"))
            manager.setreadparentelement()
            mTolerance = manager.ReadProperty("mTolerance")
            mIsImageResized = CBool(manager.ReadProperty("mIsImageResized"))
            ' When the flag is false, the element is skipped and ImageResizingDimension keeps
            ' whatever value the instance already had.
            If mIsImageResized Then
                Dim pt As Point
                manager.setreadelement("mImageResizingDimension")
                pt = New Point
                pt.X = manager.ReadProperty("mImageResizingDimension.X")
                pt.Y = manager.ReadProperty("mImageResizingDimension.Y")
                Me.ImageResizingDimension = pt
                manager.setreadparentelement()
            End If

            mStretchImage = manager.ReadProperty("mStretchImage")
            manager.setreadelement("mImagePosition")
            mImagePosition = New Point
            mImagePosition.X = manager.ReadProperty("mImagePosition.X")
            mImagePosition.Y = manager.ReadProperty("mImagePosition.Y")
            manager.setreadparentelement()
            mPriorityLevel = manager.ReadProperty("mPriorityLevel")
            ' Keeps the counter above every loaded level. With the counter at 3, a loaded level of
            ' 7 sets it to 8, while a loaded level of 1 leaves it at 3.
            If mPriorityLevel + 1 >= mPriorityLevelInfoForAll Then
                mPriorityLevelInfoForAll = mPriorityLevel + 1
            End If
        End Sub
        ''' <summary>
        ''' Setting this changes the level that the next new incrustation event takes in
        ''' setDefaults.
        ''' </summary>
        Public Shared Property CurrentPriorityLevel() As Integer
            Get
                Return mPriorityLevelInfoForAll
            End Get
            Set(ByVal Value As Integer)
                mPriorityLevelInfoForAll = Value
            End Set

        End Property
    End Class
End Namespace
