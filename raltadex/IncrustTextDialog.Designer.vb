Partial Class IncrustTextDialog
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
    Friend WithEvents IncrustTextGroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents IncrustTextTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents IncrustTextGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents IncrustTextTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents IncrustTextLabel5 As System.Windows.Forms.Label
    Friend WithEvents IncrustTextButton1 As System.Windows.Forms.Button
    Friend WithEvents IncrustTextGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents IncrustTextLabel1 As System.Windows.Forms.Label
    Friend WithEvents IncrustTextNumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustTextLabel2 As System.Windows.Forms.Label
    Friend WithEvents IncrustTextNumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustTextNumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IncrustTextCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents IncrustTextPanel1 As System.Windows.Forms.Panel
    Friend WithEvents IncrustTextButton4 As System.Windows.Forms.Button
    Friend WithEvents IncrustTextButton2 As System.Windows.Forms.Button
    Friend WithEvents IncrustTextButton3 As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.IncrustTextGroupBox4 = New System.Windows.Forms.GroupBox
        Me.IncrustTextTextBox4 = New System.Windows.Forms.TextBox
        Me.IncrustTextGroupBox2 = New System.Windows.Forms.GroupBox
        Me.IncrustTextTextBox2 = New System.Windows.Forms.TextBox
        Me.IncrustTextLabel5 = New System.Windows.Forms.Label
        Me.IncrustTextButton1 = New System.Windows.Forms.Button
        Me.IncrustTextGroupBox1 = New System.Windows.Forms.GroupBox
        Me.IncrustTextLabel1 = New System.Windows.Forms.Label
        Me.IncrustTextNumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.IncrustTextLabel2 = New System.Windows.Forms.Label
        Me.IncrustTextNumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.IncrustTextNumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.IncrustTextCheckBox1 = New System.Windows.Forms.CheckBox
        Me.IncrustTextPanel1 = New System.Windows.Forms.Panel
        Me.IncrustTextButton4 = New System.Windows.Forms.Button
        Me.IncrustTextButton2 = New System.Windows.Forms.Button
        Me.IncrustTextButton3 = New System.Windows.Forms.Button
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.IncrustTextGroupBox4.SuspendLayout()
        Me.IncrustTextGroupBox2.SuspendLayout()
        Me.IncrustTextGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'IncrustTextGroupBox4
        '
        Me.IncrustTextGroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IncrustTextGroupBox4.Controls.Add(Me.IncrustTextTextBox4)
        Me.IncrustTextGroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.IncrustTextGroupBox4.Name = "IncrustTextGroupBox4"
        Me.IncrustTextGroupBox4.Size = New System.Drawing.Size(272, 48)
        Me.IncrustTextGroupBox4.TabIndex = 0
        Me.IncrustTextGroupBox4.TabStop = False
        Me.IncrustTextGroupBox4.Text = AppSettingsReader1.GetValue("IncrustTextGroupBox4.Text", GetType(System.String))
        '
        'IncrustTextTextBox4
        '
        Me.IncrustTextTextBox4.Location = New System.Drawing.Point(8, 16)
        Me.IncrustTextTextBox4.Name = "IncrustTextTextBox4"
        Me.IncrustTextTextBox4.Size = New System.Drawing.Size(256, 20)
        Me.IncrustTextTextBox4.TabIndex = 0
        '
        'IncrustTextGroupBox2
        '
        Me.IncrustTextGroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IncrustTextGroupBox2.Controls.Add(Me.IncrustTextTextBox2)
        Me.IncrustTextGroupBox2.Controls.Add(Me.IncrustTextLabel5)
        Me.IncrustTextGroupBox2.Controls.Add(Me.IncrustTextButton1)
        Me.IncrustTextGroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.IncrustTextGroupBox2.Name = "IncrustTextGroupBox2"
        Me.IncrustTextGroupBox2.Size = New System.Drawing.Size(272, 80)
        Me.IncrustTextGroupBox2.TabIndex = 1
        Me.IncrustTextGroupBox2.TabStop = False
        Me.IncrustTextGroupBox2.Text = AppSettingsReader1.GetValue("IncrustTextGroupBox2.Text", GetType(System.String))
        '
        'IncrustTextTextBox2
        '
        Me.IncrustTextTextBox2.Location = New System.Drawing.Point(8, 16)
        Me.IncrustTextTextBox2.Name = "IncrustTextTextBox2"
        Me.IncrustTextTextBox2.Size = New System.Drawing.Size(256, 20)
        Me.IncrustTextTextBox2.TabIndex = 0
        '
        'IncrustTextLabel5
        '
        Me.IncrustTextLabel5.Location = New System.Drawing.Point(8, 48)
        Me.IncrustTextLabel5.Name = "IncrustTextLabel5"
        Me.IncrustTextLabel5.Size = New System.Drawing.Size(160, 20)
        '
        'IncrustTextButton1
        '
        Me.IncrustTextButton1.Location = New System.Drawing.Point(176, 44)
        Me.IncrustTextButton1.Name = "IncrustTextButton1"
        Me.IncrustTextButton1.Size = New System.Drawing.Size(88, 23)
        Me.IncrustTextButton1.TabIndex = 1
        Me.IncrustTextButton1.Text = AppSettingsReader1.GetValue("IncrustTextButton1.Text", GetType(System.String))
        '
        'IncrustTextGroupBox1
        '
        Me.IncrustTextGroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextLabel1)
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextNumericUpDown1)
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextLabel2)
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextNumericUpDown2)
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextNumericUpDown3)
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextCheckBox1)
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextPanel1)
        Me.IncrustTextGroupBox1.Controls.Add(Me.IncrustTextButton4)
        Me.IncrustTextGroupBox1.Location = New System.Drawing.Point(8, 152)
        Me.IncrustTextGroupBox1.Name = "IncrustTextGroupBox1"
        Me.IncrustTextGroupBox1.Size = New System.Drawing.Size(272, 100)
        Me.IncrustTextGroupBox1.TabIndex = 2
        Me.IncrustTextGroupBox1.TabStop = False
        Me.IncrustTextGroupBox1.Text = AppSettingsReader1.GetValue("IncrustTextGroupBox1.Text", GetType(System.String))
        '
        'IncrustTextLabel1
        '
        Me.IncrustTextLabel1.Location = New System.Drawing.Point(8, 20)
        Me.IncrustTextLabel1.Name = "IncrustTextLabel1"
        Me.IncrustTextLabel1.Size = New System.Drawing.Size(120, 16)
        Me.IncrustTextLabel1.Text = AppSettingsReader1.GetValue("IncrustTextLabel1.Text", GetType(System.String))
        '
        'IncrustTextNumericUpDown1
        '
        Me.IncrustTextNumericUpDown1.DecimalPlaces = 2
        Me.IncrustTextNumericUpDown1.Location = New System.Drawing.Point(136, 18)
        Me.IncrustTextNumericUpDown1.Maximum = New Decimal(100000)
        Me.IncrustTextNumericUpDown1.Name = "IncrustTextNumericUpDown1"
        Me.IncrustTextNumericUpDown1.Size = New System.Drawing.Size(128, 20)
        Me.IncrustTextNumericUpDown1.TabIndex = 0
        '
        'IncrustTextLabel2
        '
        Me.IncrustTextLabel2.Location = New System.Drawing.Point(8, 46)
        Me.IncrustTextLabel2.Name = "IncrustTextLabel2"
        Me.IncrustTextLabel2.Size = New System.Drawing.Size(120, 16)
        Me.IncrustTextLabel2.Text = AppSettingsReader1.GetValue("IncrustTextLabel2.Text", GetType(System.String))
        '
        'IncrustTextNumericUpDown2
        '
        Me.IncrustTextNumericUpDown2.Location = New System.Drawing.Point(136, 44)
        Me.IncrustTextNumericUpDown2.Maximum = New Decimal(10000)
        Me.IncrustTextNumericUpDown2.Name = "IncrustTextNumericUpDown2"
        Me.IncrustTextNumericUpDown2.Size = New System.Drawing.Size(60, 20)
        Me.IncrustTextNumericUpDown2.TabIndex = 1
        '
        'IncrustTextNumericUpDown3
        '
        Me.IncrustTextNumericUpDown3.Location = New System.Drawing.Point(204, 44)
        Me.IncrustTextNumericUpDown3.Maximum = New Decimal(10000)
        Me.IncrustTextNumericUpDown3.Name = "IncrustTextNumericUpDown3"
        Me.IncrustTextNumericUpDown3.Size = New System.Drawing.Size(60, 20)
        Me.IncrustTextNumericUpDown3.TabIndex = 2
        '
        'IncrustTextCheckBox1
        '
        Me.IncrustTextCheckBox1.Location = New System.Drawing.Point(8, 70)
        Me.IncrustTextCheckBox1.Name = "IncrustTextCheckBox1"
        Me.IncrustTextCheckBox1.Size = New System.Drawing.Size(120, 20)
        Me.IncrustTextCheckBox1.TabIndex = 3
        Me.IncrustTextCheckBox1.Text = AppSettingsReader1.GetValue("IncrustTextCheckBox1.Text", GetType(System.String))
        '
        'IncrustTextPanel1
        '
        Me.IncrustTextPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IncrustTextPanel1.Location = New System.Drawing.Point(136, 70)
        Me.IncrustTextPanel1.Name = "IncrustTextPanel1"
        Me.IncrustTextPanel1.Size = New System.Drawing.Size(24, 20)
        '
        'IncrustTextButton4
        '
        Me.IncrustTextButton4.Location = New System.Drawing.Point(168, 68)
        Me.IncrustTextButton4.Name = "IncrustTextButton4"
        Me.IncrustTextButton4.Size = New System.Drawing.Size(96, 23)
        Me.IncrustTextButton4.TabIndex = 4
        Me.IncrustTextButton4.Text = AppSettingsReader1.GetValue("IncrustTextButton4.Text", GetType(System.String))
        '
        'IncrustTextButton2
        '
        Me.IncrustTextButton2.Location = New System.Drawing.Point(120, 260)
        Me.IncrustTextButton2.Name = "IncrustTextButton2"
        Me.IncrustTextButton2.TabIndex = 3
        Me.IncrustTextButton2.Text = AppSettingsReader1.GetValue("IncrustTextButton2.Text", GetType(System.String))
        '
        'IncrustTextButton3
        '
        Me.IncrustTextButton3.Location = New System.Drawing.Point(208, 260)
        Me.IncrustTextButton3.Name = "IncrustTextButton3"
        Me.IncrustTextButton3.TabIndex = 4
        Me.IncrustTextButton3.Text = AppSettingsReader1.GetValue("IncrustTextButton3.Text", GetType(System.String))
        '
        'FontDialog1
        '
        Me.FontDialog1.ShowColor = True
        '
        'IncrustTextDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.IncrustTextGroupBox4)
        Me.Controls.Add(Me.IncrustTextGroupBox2)
        Me.Controls.Add(Me.IncrustTextGroupBox1)
        Me.Controls.Add(Me.IncrustTextButton2)
        Me.Controls.Add(Me.IncrustTextButton3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IncrustTextDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = AppSettingsReader1.GetValue("IncrustTextDialog.Text", GetType(System.String))
        Me.IncrustTextGroupBox4.ResumeLayout(False)
        Me.IncrustTextGroupBox2.ResumeLayout(False)
        Me.IncrustTextGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
