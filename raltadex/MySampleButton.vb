''' <summary>
''' Hover shows image 1 and leaving shows image 0, so ImageList1 must hold at least two 45x28
''' images.
''' </summary>
Public Class MySampleButton
    Inherits System.Windows.Forms.UserControl


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub PictureBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' Images(i) gives a new copy at each call, so the image it replaces is released.
        Dim shown As Image = Me.PictureBox1.Image
        Me.PictureBox1.Image = Me.ImageList1.Images(1)
        If Not IsNothing(shown) Then shown.Dispose()
    End Sub

    Private Sub PictureBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Dim shown As Image = Me.PictureBox1.Image
        Me.PictureBox1.Image = Me.ImageList1.Images(0)
        If Not IsNothing(shown) Then shown.Dispose()
    End Sub
#End Region
End Class
