Partial Class IncrustImageDialog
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
    Friend WithEvents IncrustImageGroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents IncrustImageTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents IncrustImageGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents IncrustImageTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents IncrustImageButton1 As System.Windows.Forms.Button
    Friend WithEvents IncrustImageGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents IncrustImageLabel1 As System.Windows.Forms.Label
    Friend WithEvents IncrustImageNumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustImageLabel2 As System.Windows.Forms.Label
    Friend WithEvents IncrustImageNumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustImageNumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustImageLabel3 As System.Windows.Forms.Label
    Friend WithEvents IncrustImageNumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustImageCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents IncrustImageCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents IncrustImagePanel1 As System.Windows.Forms.Panel
    Friend WithEvents IncrustImageButton4 As System.Windows.Forms.Button
    Friend WithEvents IncrustImageLabel4 As System.Windows.Forms.Label
    Friend WithEvents IncrustImageNumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustImageButton2 As System.Windows.Forms.Button
    Friend WithEvents IncrustImageButton3 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.IncrustImageGroupBox4 = New System.Windows.Forms.GroupBox
        Me.IncrustImageTextBox4 = New System.Windows.Forms.TextBox
        Me.IncrustImageGroupBox2 = New System.Windows.Forms.GroupBox
        Me.IncrustImageTextBox2 = New System.Windows.Forms.TextBox
        Me.IncrustImageButton1 = New System.Windows.Forms.Button
        Me.IncrustImageGroupBox1 = New System.Windows.Forms.GroupBox
        Me.IncrustImageLabel1 = New System.Windows.Forms.Label
        Me.IncrustImageNumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.IncrustImageLabel2 = New System.Windows.Forms.Label
        Me.IncrustImageNumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.IncrustImageNumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.IncrustImageLabel3 = New System.Windows.Forms.Label
        Me.IncrustImageNumericUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.IncrustImageCheckBox1 = New System.Windows.Forms.CheckBox
        Me.IncrustImageCheckBox2 = New System.Windows.Forms.CheckBox
        Me.IncrustImagePanel1 = New System.Windows.Forms.Panel
        Me.IncrustImageButton4 = New System.Windows.Forms.Button
        Me.IncrustImageLabel4 = New System.Windows.Forms.Label
        Me.IncrustImageNumericUpDown5 = New System.Windows.Forms.NumericUpDown
        Me.IncrustImageButton2 = New System.Windows.Forms.Button
        Me.IncrustImageButton3 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.IncrustImageGroupBox4.SuspendLayout()
        Me.IncrustImageGroupBox2.SuspendLayout()
        Me.IncrustImageGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'IncrustImageGroupBox4
        '
        Me.IncrustImageGroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IncrustImageGroupBox4.Controls.Add(Me.IncrustImageTextBox4)
        Me.IncrustImageGroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.IncrustImageGroupBox4.Name = "IncrustImageGroupBox4"
        Me.IncrustImageGroupBox4.Size = New System.Drawing.Size(272, 48)
        Me.IncrustImageGroupBox4.TabIndex = 0
        Me.IncrustImageGroupBox4.TabStop = False
        Me.IncrustImageGroupBox4.Text = AppSettingsReader1.GetValue("IncrustImageGroupBox4.Text", GetType(System.String))
        '
        'IncrustImageTextBox4
        '
        Me.IncrustImageTextBox4.Location = New System.Drawing.Point(8, 16)
        Me.IncrustImageTextBox4.Name = "IncrustImageTextBox4"
        Me.IncrustImageTextBox4.Size = New System.Drawing.Size(256, 20)
        Me.IncrustImageTextBox4.TabIndex = 0
        '
        'IncrustImageGroupBox2
        '
        Me.IncrustImageGroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IncrustImageGroupBox2.Controls.Add(Me.IncrustImageTextBox2)
        Me.IncrustImageGroupBox2.Controls.Add(Me.IncrustImageButton1)
        Me.IncrustImageGroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.IncrustImageGroupBox2.Name = "IncrustImageGroupBox2"
        Me.IncrustImageGroupBox2.Size = New System.Drawing.Size(272, 56)
        Me.IncrustImageGroupBox2.TabIndex = 1
        Me.IncrustImageGroupBox2.TabStop = False
        Me.IncrustImageGroupBox2.Text = AppSettingsReader1.GetValue("IncrustImageGroupBox2.Text", GetType(System.String))
        '
        'IncrustImageTextBox2
        '
        Me.IncrustImageTextBox2.Location = New System.Drawing.Point(8, 24)
        Me.IncrustImageTextBox2.Name = "IncrustImageTextBox2"
        Me.IncrustImageTextBox2.ReadOnly = True
        Me.IncrustImageTextBox2.Size = New System.Drawing.Size(160, 20)
        Me.IncrustImageTextBox2.TabIndex = 1
        '
        'IncrustImageButton1
        '
        Me.IncrustImageButton1.Location = New System.Drawing.Point(176, 24)
        Me.IncrustImageButton1.Name = "IncrustImageButton1"
        Me.IncrustImageButton1.Size = New System.Drawing.Size(88, 23)
        Me.IncrustImageButton1.TabIndex = 0
        '
        'IncrustImageGroupBox1
        '
        Me.IncrustImageGroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageLabel1)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageNumericUpDown1)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageLabel2)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageNumericUpDown2)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageNumericUpDown3)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageLabel3)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageNumericUpDown4)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageCheckBox1)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageCheckBox2)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImagePanel1)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageButton4)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageLabel4)
        Me.IncrustImageGroupBox1.Controls.Add(Me.IncrustImageNumericUpDown5)
        Me.IncrustImageGroupBox1.Location = New System.Drawing.Point(8, 128)
        Me.IncrustImageGroupBox1.Name = "IncrustImageGroupBox1"
        Me.IncrustImageGroupBox1.Size = New System.Drawing.Size(272, 168)
        Me.IncrustImageGroupBox1.TabIndex = 2
        Me.IncrustImageGroupBox1.TabStop = False
        Me.IncrustImageGroupBox1.Text = AppSettingsReader1.GetValue("IncrustImageGroupBox1.Text", GetType(System.String))
        '
        'IncrustImageLabel1
        '
        Me.IncrustImageLabel1.Location = New System.Drawing.Point(8, 20)
        Me.IncrustImageLabel1.Name = "IncrustImageLabel1"
        Me.IncrustImageLabel1.Size = New System.Drawing.Size(120, 16)
        Me.IncrustImageLabel1.Text = AppSettingsReader1.GetValue("IncrustImageLabel1.Text", GetType(System.String))
        '
        'IncrustImageNumericUpDown1
        '
        Me.IncrustImageNumericUpDown1.DecimalPlaces = 2
        Me.IncrustImageNumericUpDown1.Location = New System.Drawing.Point(136, 18)
        Me.IncrustImageNumericUpDown1.Maximum = New Decimal(100000)
        Me.IncrustImageNumericUpDown1.Name = "IncrustImageNumericUpDown1"
        Me.IncrustImageNumericUpDown1.Size = New System.Drawing.Size(128, 20)
        Me.IncrustImageNumericUpDown1.TabIndex = 0
        '
        'IncrustImageLabel2
        '
        Me.IncrustImageLabel2.Location = New System.Drawing.Point(8, 46)
        Me.IncrustImageLabel2.Name = "IncrustImageLabel2"
        Me.IncrustImageLabel2.Size = New System.Drawing.Size(120, 16)
        Me.IncrustImageLabel2.Text = AppSettingsReader1.GetValue("IncrustImageLabel2.Text", GetType(System.String))
        '
        'IncrustImageNumericUpDown2
        '
        Me.IncrustImageNumericUpDown2.Location = New System.Drawing.Point(136, 44)
        Me.IncrustImageNumericUpDown2.Maximum = New Decimal(10000)
        Me.IncrustImageNumericUpDown2.Name = "IncrustImageNumericUpDown2"
        Me.IncrustImageNumericUpDown2.Size = New System.Drawing.Size(60, 20)
        Me.IncrustImageNumericUpDown2.TabIndex = 1
        '
        'IncrustImageNumericUpDown3
        '
        Me.IncrustImageNumericUpDown3.Location = New System.Drawing.Point(204, 44)
        Me.IncrustImageNumericUpDown3.Maximum = New Decimal(10000)
        Me.IncrustImageNumericUpDown3.Name = "IncrustImageNumericUpDown3"
        Me.IncrustImageNumericUpDown3.Size = New System.Drawing.Size(60, 20)
        Me.IncrustImageNumericUpDown3.TabIndex = 2
        '
        'IncrustImageLabel3
        '
        Me.IncrustImageLabel3.Location = New System.Drawing.Point(8, 72)
        Me.IncrustImageLabel3.Name = "IncrustImageLabel3"
        Me.IncrustImageLabel3.Size = New System.Drawing.Size(120, 16)
        Me.IncrustImageLabel3.Text = AppSettingsReader1.GetValue("IncrustImageLabel3.Text", GetType(System.String))
        '
        'IncrustImageNumericUpDown4
        '
        Me.IncrustImageNumericUpDown4.DecimalPlaces = 2
        Me.IncrustImageNumericUpDown4.Increment = New Decimal(0.05)
        Me.IncrustImageNumericUpDown4.Location = New System.Drawing.Point(136, 70)
        Me.IncrustImageNumericUpDown4.Maximum = New Decimal(1)
        Me.IncrustImageNumericUpDown4.Name = "IncrustImageNumericUpDown4"
        Me.IncrustImageNumericUpDown4.Size = New System.Drawing.Size(128, 20)
        Me.IncrustImageNumericUpDown4.TabIndex = 3
        '
        'IncrustImageCheckBox1
        '
        Me.IncrustImageCheckBox1.Location = New System.Drawing.Point(8, 94)
        Me.IncrustImageCheckBox1.Name = "IncrustImageCheckBox1"
        Me.IncrustImageCheckBox1.Size = New System.Drawing.Size(256, 20)
        Me.IncrustImageCheckBox1.TabIndex = 4
        Me.IncrustImageCheckBox1.Text = AppSettingsReader1.GetValue("IncrustImageCheckBox1.Text", GetType(System.String))
        '
        'IncrustImageCheckBox2
        '
        Me.IncrustImageCheckBox2.Location = New System.Drawing.Point(8, 118)
        Me.IncrustImageCheckBox2.Name = "IncrustImageCheckBox2"
        Me.IncrustImageCheckBox2.Size = New System.Drawing.Size(120, 20)
        Me.IncrustImageCheckBox2.TabIndex = 5
        Me.IncrustImageCheckBox2.Text = AppSettingsReader1.GetValue("IncrustImageCheckBox2.Text", GetType(System.String))
        '
        'IncrustImagePanel1
        '
        Me.IncrustImagePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IncrustImagePanel1.Location = New System.Drawing.Point(136, 118)
        Me.IncrustImagePanel1.Name = "IncrustImagePanel1"
        Me.IncrustImagePanel1.Size = New System.Drawing.Size(24, 20)
        '
        'IncrustImageButton4
        '
        Me.IncrustImageButton4.Location = New System.Drawing.Point(168, 116)
        Me.IncrustImageButton4.Name = "IncrustImageButton4"
        Me.IncrustImageButton4.Size = New System.Drawing.Size(96, 23)
        Me.IncrustImageButton4.TabIndex = 6
        Me.IncrustImageButton4.Text = AppSettingsReader1.GetValue("IncrustImageButton4.Text", GetType(System.String))
        '
        'IncrustImageLabel4
        '
        Me.IncrustImageLabel4.Location = New System.Drawing.Point(8, 144)
        Me.IncrustImageLabel4.Name = "IncrustImageLabel4"
        Me.IncrustImageLabel4.Size = New System.Drawing.Size(120, 16)
        Me.IncrustImageLabel4.Text = AppSettingsReader1.GetValue("IncrustImageLabel4.Text", GetType(System.String))
        '
        'IncrustImageNumericUpDown5
        '
        Me.IncrustImageNumericUpDown5.Location = New System.Drawing.Point(136, 142)
        Me.IncrustImageNumericUpDown5.Maximum = New Decimal(255)
        Me.IncrustImageNumericUpDown5.Name = "IncrustImageNumericUpDown5"
        Me.IncrustImageNumericUpDown5.Size = New System.Drawing.Size(128, 20)
        Me.IncrustImageNumericUpDown5.TabIndex = 7
        '
        'IncrustImageButton2
        '
        Me.IncrustImageButton2.Location = New System.Drawing.Point(120, 304)
        Me.IncrustImageButton2.Name = "IncrustImageButton2"
        Me.IncrustImageButton2.TabIndex = 3
        Me.IncrustImageButton2.Text = AppSettingsReader1.GetValue("IncrustImageButton2.Text", GetType(System.String))
        '
        'IncrustImageButton3
        '
        Me.IncrustImageButton3.Location = New System.Drawing.Point(208, 304)
        Me.IncrustImageButton3.Name = "IncrustImageButton3"
        Me.IncrustImageButton3.TabIndex = 4
        Me.IncrustImageButton3.Text = AppSettingsReader1.GetValue("IncrustImageButton3.Text", GetType(System.String))
        '
        'IncrustImageDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 336)
        Me.ControlBox = False
        Me.Controls.Add(Me.IncrustImageGroupBox4)
        Me.Controls.Add(Me.IncrustImageGroupBox2)
        Me.Controls.Add(Me.IncrustImageGroupBox1)
        Me.Controls.Add(Me.IncrustImageButton2)
        Me.Controls.Add(Me.IncrustImageButton3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IncrustImageDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.IncrustImageGroupBox4.ResumeLayout(False)
        Me.IncrustImageGroupBox2.ResumeLayout(False)
        Me.IncrustImageGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
