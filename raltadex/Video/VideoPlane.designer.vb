Namespace Video
Partial Class VideoPlane
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Legend As System.Windows.Forms.Label
    Friend WithEvents VideoSurface As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.VideoSurface = New System.Windows.Forms.PictureBox
        Me.Legend = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'VideoSurface
        '
        Me.VideoSurface.BackColor = System.Drawing.Color.Black
        Me.VideoSurface.Location = New System.Drawing.Point(0, 0)
        Me.VideoSurface.Name = "VideoSurface"
        Me.VideoSurface.Size = New System.Drawing.Size(320, 240)
        Me.VideoSurface.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.VideoSurface.TabIndex = 0
        Me.VideoSurface.TabStop = False
        '
        'Legend
        '
        Me.Legend.BackColor = System.Drawing.Color.Black
        Me.Legend.Location = New System.Drawing.Point(0, 224)
        Me.Legend.Name = "Legend"
        Me.Legend.Size = New System.Drawing.Size(320, 48)
        Me.Legend.TabIndex = 1
        Me.Legend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'VideoPlane
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.Legend)
        Me.Controls.Add(Me.VideoSurface)
        Me.Name = "VideoPlane"
        Me.Size = New System.Drawing.Size(320, 240)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
