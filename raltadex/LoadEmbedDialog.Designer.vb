Partial Class LoadEmbedDialog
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
    Friend WithEvents LoadEmbedGroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadEmbedTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents LoadEmbedGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadEmbedTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LoadEmbedButton1 As System.Windows.Forms.Button
    Friend WithEvents LoadEmbedGroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadEmbedTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents LoadEmbedButton4 As System.Windows.Forms.Button
    Friend WithEvents LoadEmbedButton2 As System.Windows.Forms.Button
    Friend WithEvents LoadEmbedButton3 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.LoadEmbedGroupBox4 = New System.Windows.Forms.GroupBox
        Me.LoadEmbedTextBox4 = New System.Windows.Forms.TextBox
        Me.LoadEmbedGroupBox2 = New System.Windows.Forms.GroupBox
        Me.LoadEmbedTextBox2 = New System.Windows.Forms.TextBox
        Me.LoadEmbedButton1 = New System.Windows.Forms.Button
        Me.LoadEmbedGroupBox3 = New System.Windows.Forms.GroupBox
        Me.LoadEmbedTextBox3 = New System.Windows.Forms.TextBox
        Me.LoadEmbedButton4 = New System.Windows.Forms.Button
        Me.LoadEmbedButton2 = New System.Windows.Forms.Button
        Me.LoadEmbedButton3 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.LoadEmbedGroupBox4.SuspendLayout()
        Me.LoadEmbedGroupBox2.SuspendLayout()
        Me.LoadEmbedGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'LoadEmbedGroupBox4
        '
        Me.LoadEmbedGroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadEmbedGroupBox4.Controls.Add(Me.LoadEmbedTextBox4)
        Me.LoadEmbedGroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.LoadEmbedGroupBox4.Name = "LoadEmbedGroupBox4"
        Me.LoadEmbedGroupBox4.Size = New System.Drawing.Size(272, 48)
        Me.LoadEmbedGroupBox4.TabIndex = 0
        Me.LoadEmbedGroupBox4.TabStop = False
        Me.LoadEmbedGroupBox4.Text = AppSettingsReader1.GetValue("LoadEmbedGroupBox4.Text", GetType(System.String))
        '
        'LoadEmbedTextBox4
        '
        Me.LoadEmbedTextBox4.Location = New System.Drawing.Point(8, 16)
        Me.LoadEmbedTextBox4.Name = "LoadEmbedTextBox4"
        Me.LoadEmbedTextBox4.Size = New System.Drawing.Size(256, 20)
        Me.LoadEmbedTextBox4.TabIndex = 0
        Me.LoadEmbedTextBox4.Text = AppSettingsReader1.GetValue("LoadEmbedTextBox4.Text", GetType(System.String))
        '
        'LoadEmbedGroupBox2
        '
        Me.LoadEmbedGroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadEmbedGroupBox2.Controls.Add(Me.LoadEmbedTextBox2)
        Me.LoadEmbedGroupBox2.Controls.Add(Me.LoadEmbedButton1)
        Me.LoadEmbedGroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.LoadEmbedGroupBox2.Name = "LoadEmbedGroupBox2"
        Me.LoadEmbedGroupBox2.Size = New System.Drawing.Size(272, 56)
        Me.LoadEmbedGroupBox2.TabIndex = 1
        Me.LoadEmbedGroupBox2.TabStop = False
        Me.LoadEmbedGroupBox2.Text = AppSettingsReader1.GetValue("LoadEmbedGroupBox2.Text", GetType(System.String))
        '
        'LoadEmbedTextBox2
        '
        Me.LoadEmbedTextBox2.Location = New System.Drawing.Point(8, 24)
        Me.LoadEmbedTextBox2.Name = "LoadEmbedTextBox2"
        Me.LoadEmbedTextBox2.ReadOnly = True
        Me.LoadEmbedTextBox2.Size = New System.Drawing.Size(160, 20)
        Me.LoadEmbedTextBox2.TabIndex = 1
        Me.LoadEmbedTextBox2.Text = AppSettingsReader1.GetValue("LoadEmbedTextBox2.Text", GetType(System.String))
        '
        'LoadEmbedButton1
        '
        Me.LoadEmbedButton1.Location = New System.Drawing.Point(176, 24)
        Me.LoadEmbedButton1.Name = "LoadEmbedButton1"
        Me.LoadEmbedButton1.Size = New System.Drawing.Size(88, 23)
        Me.LoadEmbedButton1.TabIndex = 0
        '
        'LoadEmbedGroupBox3
        '
        Me.LoadEmbedGroupBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadEmbedGroupBox3.Controls.Add(Me.LoadEmbedTextBox3)
        Me.LoadEmbedGroupBox3.Controls.Add(Me.LoadEmbedButton4)
        Me.LoadEmbedGroupBox3.Location = New System.Drawing.Point(8, 128)
        Me.LoadEmbedGroupBox3.Name = "LoadEmbedGroupBox3"
        Me.LoadEmbedGroupBox3.Size = New System.Drawing.Size(272, 56)
        Me.LoadEmbedGroupBox3.TabIndex = 2
        Me.LoadEmbedGroupBox3.TabStop = False
        Me.LoadEmbedGroupBox3.Text = AppSettingsReader1.GetValue("LoadEmbedGroupBox3.Text", GetType(System.String))
        '
        'LoadEmbedTextBox3
        '
        Me.LoadEmbedTextBox3.Location = New System.Drawing.Point(8, 25)
        Me.LoadEmbedTextBox3.Name = "LoadEmbedTextBox3"
        Me.LoadEmbedTextBox3.ReadOnly = True
        Me.LoadEmbedTextBox3.Size = New System.Drawing.Size(160, 20)
        Me.LoadEmbedTextBox3.TabIndex = 1
        Me.LoadEmbedTextBox3.Text = AppSettingsReader1.GetValue("LoadEmbedTextBox3.Text", GetType(System.String))
        '
        'LoadEmbedButton4
        '
        Me.LoadEmbedButton4.Location = New System.Drawing.Point(176, 25)
        Me.LoadEmbedButton4.Name = "LoadEmbedButton4"
        Me.LoadEmbedButton4.Size = New System.Drawing.Size(88, 23)
        Me.LoadEmbedButton4.TabIndex = 0
        Me.LoadEmbedButton4.Text = AppSettingsReader1.GetValue("LoadEmbedButton4.Text", GetType(System.String))
        '
        'LoadEmbedButton2
        '
        Me.LoadEmbedButton2.Location = New System.Drawing.Point(120, 192)
        Me.LoadEmbedButton2.Name = "LoadEmbedButton2"
        Me.LoadEmbedButton2.TabIndex = 3
        Me.LoadEmbedButton2.Text = AppSettingsReader1.GetValue("LoadEmbedButton2.Text", GetType(System.String))
        '
        'LoadEmbedButton3
        '
        Me.LoadEmbedButton3.Location = New System.Drawing.Point(208, 192)
        Me.LoadEmbedButton3.Name = "LoadEmbedButton3"
        Me.LoadEmbedButton3.TabIndex = 4
        Me.LoadEmbedButton3.Text = AppSettingsReader1.GetValue("LoadEmbedButton3.Text", GetType(System.String))
        '
        'LoadEmbedDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 224)
        Me.ControlBox = False
        Me.Controls.Add(Me.LoadEmbedGroupBox4)
        Me.Controls.Add(Me.LoadEmbedGroupBox2)
        Me.Controls.Add(Me.LoadEmbedGroupBox3)
        Me.Controls.Add(Me.LoadEmbedButton2)
        Me.Controls.Add(Me.LoadEmbedButton3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoadEmbedDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.LoadEmbedGroupBox4.ResumeLayout(False)
        Me.LoadEmbedGroupBox2.ResumeLayout(False)
        Me.LoadEmbedGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
