Partial Class LayoutChooser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents LayoutChooserListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents LayoutChooserButton1 As System.Windows.Forms.Button
    Friend WithEvents LayoutChooserButton2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.LayoutChooserListBox1 = New System.Windows.Forms.ListBox
        Me.LayoutChooserButton1 = New System.Windows.Forms.Button
        Me.LayoutChooserButton2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LayoutChooserListBox1
        '
        Me.LayoutChooserListBox1.DisplayMember = "Name"
        Me.LayoutChooserListBox1.Location = New System.Drawing.Point(8, 8)
        Me.LayoutChooserListBox1.Name = "LayoutChooserListBox1"
        Me.LayoutChooserListBox1.Size = New System.Drawing.Size(200, 95)
        Me.LayoutChooserListBox1.TabIndex = 0
        '
        'LayoutChooserButton1
        '
        Me.LayoutChooserButton1.Location = New System.Drawing.Point(48, 112)
        Me.LayoutChooserButton1.Name = "LayoutChooserButton1"
        Me.LayoutChooserButton1.TabIndex = 1
        Me.LayoutChooserButton1.Text = AppSettingsReader1.GetValue("LayoutChooserButton1.Text", GetType(System.String))
        '
        'LayoutChooserButton2
        '
        Me.LayoutChooserButton2.Location = New System.Drawing.Point(133, 112)
        Me.LayoutChooserButton2.Name = "LayoutChooserButton2"
        Me.LayoutChooserButton2.TabIndex = 2
        Me.LayoutChooserButton2.Text = AppSettingsReader1.GetValue("LayoutChooserButton2.Text", GetType(System.String))
        '
        'LayoutChooser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(216, 144)
        Me.ControlBox = False
        Me.Controls.Add(Me.LayoutChooserListBox1)
        Me.Controls.Add(Me.LayoutChooserButton1)
        Me.Controls.Add(Me.LayoutChooserButton2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LayoutChooser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = AppSettingsReader1.GetValue("LayoutChooser.Text", GetType(System.String))
        Me.ResumeLayout(False)

    End Sub

End Class
