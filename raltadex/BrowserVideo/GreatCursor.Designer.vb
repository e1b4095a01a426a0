Namespace BrowserVideo
Partial Class GreatCursor
    Inherits raltadex.PersonalizedButton

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CursorIcon As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GreatCursor))
        Me.CursorIcon = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'CursorIcon
        '
        Me.CursorIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CursorIcon.BackColor = System.Drawing.Color.Transparent
        Me.CursorIcon.Image = CType(resources.GetObject("CursorIcon.Image"), System.Drawing.Image)
        Me.CursorIcon.Location = New System.Drawing.Point(0, 0)
        Me.CursorIcon.Name = "CursorIcon"
        Me.CursorIcon.Size = New System.Drawing.Size(48, 104)
        Me.CursorIcon.TabIndex = 0
        Me.CursorIcon.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'GreatCursor
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Name = "GreatCursor"
        Me.Size = New System.Drawing.Size(48, 104)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
