Namespace BrowserVideo
Partial Class Timeline
    Inherits System.Windows.Forms.Panel

    Friend WithEvents CursorIconLeft As System.Windows.Forms.PictureBox
    Friend WithEvents CursorIconRight As System.Windows.Forms.PictureBox

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Timeline))
        Me.CursorIconLeft = New System.Windows.Forms.PictureBox
        Me.CursorIconRight = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'CursorIconLeft
        '
        Me.CursorIconLeft.Image = CType(resources.GetObject("CursorIconLeft.Image"), System.Drawing.Image)
        Me.CursorIconLeft.Location = New System.Drawing.Point(56, 56)
        Me.CursorIconLeft.Name = "CursorIconLeft"
        Me.CursorIconLeft.Size = New System.Drawing.Size(9, 9)
        Me.CursorIconLeft.TabIndex = 0
        Me.CursorIconLeft.TabStop = False
        '
        'CursorIconRight
        '
        Me.CursorIconRight.Image = CType(resources.GetObject("CursorIconRight.Image"), System.Drawing.Image)
        Me.CursorIconRight.Location = New System.Drawing.Point(396, 46)
        Me.CursorIconRight.Name = "CursorIconRight"
        Me.CursorIconRight.Size = New System.Drawing.Size(9, 9)
        Me.CursorIconRight.TabIndex = 1
        Me.CursorIconRight.TabStop = False
        '
        'Timeline
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.CursorIconRight)
        Me.Controls.Add(Me.CursorIconLeft)
        Me.Name = "Timeline"
        Me.Size = New System.Drawing.Size(800, 100)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
