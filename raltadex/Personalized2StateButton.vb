' Extends the image button with a toggled pushed state that shows a second image. setImages loads
' the base images through the parent, then loads the pushed image from the same shared folder and
' extension, using the normal image when none is named or loading fails. Pushed changes state and
' image only while the control is enabled, so a disabled button keeps its disabled image. Each
' time the parent resets the picture (on mouse up, mouse leave or focus loss) or Enabled is set,
' Pushed is reassigned to itself to restore the pushed or normal image. Hover is ignored while
' pushed.
Partial Public Class Personalized2StateButton

    Private mStatus2Image As Image
    Protected mPushed As Boolean

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overloads Sub setImages(ByVal genericFilename As String, _
                         ByVal MeImage As String, _
                         Optional ByVal clicImage As String = Nothing, _
                         Optional ByVal overImage As String = Nothing, _
                         Optional ByVal disabledImage As String = Nothing, _
                         Optional ByVal status2Image As String = Nothing)

        MyBase.setImages(genericFilename, MeImage, clicImage, overImage, disabledImage)

        If IsNothing(status2Image) Then
            mStatus2Image = mNormalImage
        Else
            Try
                mStatus2Image = Image.FromFile(PersonalizedButton.mPath + genericFilename + status2Image + PersonalizedButton.mExtension)
            Catch
                mStatus2Image = mNormalImage
            End Try
        End If
    End Sub

    Protected Overrides Sub SetNonOverGraphicState()
        MyBase.SetNonOverGraphicState()
        Pushed = Pushed
    End Sub

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
            Pushed = Pushed
        End Set
    End Property

    Protected Overrides Sub Label1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        If Not mPushed Then
            MyBase.Label1_MouseHover(sender, e)
        End If
    End Sub

    Public Property Pushed() As Boolean
        Get
            Return mPushed
        End Get
        Set(ByVal Value As Boolean)
            If Enabled Then
                mPushed = Value
                If mPushed Then
                    Me.Image = mStatus2Image
                Else
                    Me.Image = mNormalImage
                End If
            End If
        End Set
    End Property

End Class
