Namespace BrowserVideo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Key
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents UnselectedPictureBox As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Key))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UnselectedPictureBox = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(5, 13)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = ""
        '
        'UnselectedPictureBox
        '
        Me.UnselectedPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.UnselectedPictureBox.Image = CType(resources.GetObject("UnselectedPictureBox.Image"), System.Drawing.Image)
        Me.UnselectedPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.UnselectedPictureBox.Name = "UnselectedPictureBox"
        Me.UnselectedPictureBox.Size = New System.Drawing.Size(5, 13)
        Me.UnselectedPictureBox.TabIndex = 1
        Me.UnselectedPictureBox.TabStop = False
        Me.UnselectedPictureBox.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(5, 13)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Key
        '
        Me.Controls.Add(Me.UnselectedPictureBox)
        Me.Controls.Add(Me.PictureBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "Key"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(5, 13)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
End Namespace
