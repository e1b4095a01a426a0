' Image-based button that swaps pictures for its normal, pressed, hover and disabled states.
' setImagesRessourcesInformations must run first, because setImages builds every file path from
' the shared folder and extension around a base name and state suffix. setImages keeps a detached
' copy of the normal image, or a blank 60x15 bitmap if loading fails. It falls back to that copy
' for unnamed pressed or hover images and for any image that fails to load, disposes the previous
' call's images and sizes the control to the picture. Mouse down, click and hover show their
' images, while other events reassign Enabled to restore the normal or disabled image.
Partial Public Class PersonalizedButton

    Protected mOverImage, mClicImage, mNormalImage, mDisabledImage As Image
    Protected Shared mPath, mExtension As String

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Sub SetSize()
        If Not IsNothing(Me.Image) Then
            Me.Width = Me.Image.Width
            Me.Height = Me.Image.Height
        End If
    End Sub

    Public Shared Sub setImagesRessourcesInformations(ByVal path As String, ByVal [extension] As String)

        raltadex.PersonalizedButton.mPath = path.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        raltadex.PersonalizedButton.mExtension = [extension]

    End Sub

    Public Sub setImages(ByVal genericFilename As String, _
                         ByVal MeImage As String, _
                         Optional ByVal clicImage As String = Nothing, _
                         Optional ByVal overImage As String = Nothing, _
                         Optional ByVal disabledImage As String = Nothing)

        'Load all possible images from hard drive to memory
        ' The images of an earlier call are released once the new ones are in place.
        Dim earlier() As Image = {mNormalImage, mClicImage, mOverImage, mDisabledImage}

        Try
            Me.Image = Image.FromFile(PersonalizedButton.mPath + genericFilename + MeImage + PersonalizedButton.mExtension)
        Catch
            Me.Image = New Bitmap(60, 15)
        End Try
        ' The loaded image is copied and released, so its file is not kept open.
        Dim loaded As Image = Me.Image
        mNormalImage = CType(Me.Image.Clone(), Image)
        Me.Image = mNormalImage
        loaded.Dispose()

        If IsNothing(clicImage) Then
            mClicImage = mNormalImage
        Else
            Try
                mClicImage = Image.FromFile(PersonalizedButton.mPath + genericFilename + clicImage + PersonalizedButton.mExtension)
            Catch
                mClicImage = mNormalImage
            End Try
        End If

        If IsNothing(overImage) Then
            mOverImage = mNormalImage
        Else
            Try
                mOverImage = Image.FromFile(PersonalizedButton.mPath + genericFilename + overImage + PersonalizedButton.mExtension)
            Catch
                mOverImage = mNormalImage
            End Try
        End If

        Try
            mDisabledImage = Image.FromFile(PersonalizedButton.mPath + genericFilename + disabledImage + PersonalizedButton.mExtension)
        Catch
            mDisabledImage = mNormalImage
        End Try


        Me.Image = mNormalImage
        For Each i As Image In earlier
            If Not IsNothing(i) Then i.Dispose()
        Next
        SetSize()
        Me.Refresh()
    End Sub

    Protected Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Image = mOverImage
        ' The mouse is given back before the owner's Click handlers run (a publish pumps messages
        ' for long), so that meanwhile clicks reach the control under the mouse, e.g. Cancel.
        Me.Capture = False
    End Sub

    Protected Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Me.Image = mClicImage
    End Sub

    Protected Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp

        SetNonOverGraphicState()

    End Sub

    Protected Overridable Sub Label1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseHover
        Me.Image = mOverImage
    End Sub

    Private Sub PersonalizedButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        SetNonOverGraphicState()
    End Sub

    Protected Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        SetNonOverGraphicState()
    End Sub

    Public Sub SetNormalState()
        Me.Image = mNormalImage
    End Sub

    Protected Overridable Sub SetNonOverGraphicState()
        Me.Enabled = Me.Enabled

    End Sub

    Protected Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
            If Value Then Me.Image = mNormalImage
            If Not IsNothing(mDisabledImage) AndAlso Not Value Then Me.Image = mDisabledImage
        End Set
    End Property

End Class
