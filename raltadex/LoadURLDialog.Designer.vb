Partial Class LoadURLDialog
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
    Friend WithEvents LoadURLGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadURLRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents LoadURLRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents LoadURLGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadURLButton2 As System.Windows.Forms.Button
    Friend WithEvents LoadURLButton3 As System.Windows.Forms.Button
    Friend WithEvents LoadURLTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LoadURLButton1 As System.Windows.Forms.Button
    Friend WithEvents LoadURLTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LoadURLGroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadURLTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents LoadURLButton4 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LoadURLGroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadURLTextBox4 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LoadURLDialog))
        Me.LoadURLGroupBox1 = New System.Windows.Forms.GroupBox
        Me.LoadURLRadioButton2 = New System.Windows.Forms.RadioButton
        Me.LoadURLRadioButton1 = New System.Windows.Forms.RadioButton
        Me.LoadURLGroupBox2 = New System.Windows.Forms.GroupBox
        Me.LoadURLTextBox2 = New System.Windows.Forms.TextBox
        Me.LoadURLButton1 = New System.Windows.Forms.Button
        Me.LoadURLTextBox1 = New System.Windows.Forms.TextBox
        Me.LoadURLButton2 = New System.Windows.Forms.Button
        Me.LoadURLButton3 = New System.Windows.Forms.Button
        Me.LoadURLGroupBox3 = New System.Windows.Forms.GroupBox
        Me.LoadURLTextBox3 = New System.Windows.Forms.TextBox
        Me.LoadURLButton4 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.LoadURLGroupBox4 = New System.Windows.Forms.GroupBox
        Me.LoadURLTextBox4 = New System.Windows.Forms.TextBox
        Me.LoadURLGroupBox1.SuspendLayout()
        Me.LoadURLGroupBox2.SuspendLayout()
        Me.LoadURLGroupBox3.SuspendLayout()
        Me.LoadURLGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'LoadURLGroupBox1
        '
        Me.LoadURLGroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadURLGroupBox1.Controls.Add(Me.LoadURLRadioButton2)
        Me.LoadURLGroupBox1.Controls.Add(Me.LoadURLRadioButton1)
        Me.LoadURLGroupBox1.Location = New System.Drawing.Point(8, 64)
        Me.LoadURLGroupBox1.Name = "LoadURLGroupBox1"
        Me.LoadURLGroupBox1.Size = New System.Drawing.Size(272, 72)
        Me.LoadURLGroupBox1.TabIndex = 0
        Me.LoadURLGroupBox1.TabStop = False
        Me.LoadURLGroupBox1.Text = "URL type"
        '
        'LoadURLRadioButton2
        '
        Me.LoadURLRadioButton2.Location = New System.Drawing.Point(16, 40)
        Me.LoadURLRadioButton2.Name = "LoadURLRadioButton2"
        Me.LoadURLRadioButton2.Size = New System.Drawing.Size(144, 24)
        Me.LoadURLRadioButton2.TabIndex = 1
        Me.LoadURLRadioButton2.Text = "Local URL"
        '
        'LoadURLRadioButton1
        '
        Me.LoadURLRadioButton1.Location = New System.Drawing.Point(16, 16)
        Me.LoadURLRadioButton1.Name = "LoadURLRadioButton1"
        Me.LoadURLRadioButton1.Size = New System.Drawing.Size(144, 24)
        Me.LoadURLRadioButton1.TabIndex = 0
        Me.LoadURLRadioButton1.Text = "Online URL"
        '
        'LoadURLGroupBox2
        '
        Me.LoadURLGroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadURLGroupBox2.Controls.Add(Me.LoadURLTextBox2)
        Me.LoadURLGroupBox2.Controls.Add(Me.LoadURLButton1)
        Me.LoadURLGroupBox2.Controls.Add(Me.LoadURLTextBox1)
        Me.LoadURLGroupBox2.Location = New System.Drawing.Point(8, 144)
        Me.LoadURLGroupBox2.Name = "LoadURLGroupBox2"
        Me.LoadURLGroupBox2.Size = New System.Drawing.Size(272, 88)
        Me.LoadURLGroupBox2.TabIndex = 1
        Me.LoadURLGroupBox2.TabStop = False
        Me.LoadURLGroupBox2.Text = "URL"
        '
        'LoadURLTextBox2
        '
        Me.LoadURLTextBox2.Location = New System.Drawing.Point(8, 56)
        Me.LoadURLTextBox2.Name = "LoadURLTextBox2"
        Me.LoadURLTextBox2.Size = New System.Drawing.Size(160, 20)
        Me.LoadURLTextBox2.TabIndex = 2
        Me.LoadURLTextBox2.Text = AppSettingsReader1.GetValue("LoadURLTextBox2.Text", GetType(System.String))
        '
        'LoadURLButton1
        '
        Me.LoadURLButton1.Location = New System.Drawing.Point(176, 56)
        Me.LoadURLButton1.Name = "LoadURLButton1"
        Me.LoadURLButton1.Size = New System.Drawing.Size(88, 23)
        Me.LoadURLButton1.TabIndex = 1
        Me.LoadURLButton1.Text = AppSettingsReader1.GetValue("LoadURLButton1.Text", GetType(System.String))
        '
        'LoadURLTextBox1
        '
        Me.LoadURLTextBox1.Location = New System.Drawing.Point(8, 16)
        Me.LoadURLTextBox1.Name = "LoadURLTextBox1"
        Me.LoadURLTextBox1.Size = New System.Drawing.Size(256, 20)
        Me.LoadURLTextBox1.TabIndex = 0
        Me.LoadURLTextBox1.Text = ""
        '
        'LoadURLButton2
        '
        Me.LoadURLButton2.Location = New System.Drawing.Point(120, 320)
        Me.LoadURLButton2.Name = "LoadURLButton2"
        Me.LoadURLButton2.TabIndex = 2
        Me.LoadURLButton2.Text = "Cancel"
        '
        'LoadURLButton3
        '
        Me.LoadURLButton3.Location = New System.Drawing.Point(208, 320)
        Me.LoadURLButton3.Name = "LoadURLButton3"
        Me.LoadURLButton3.TabIndex = 3
        Me.LoadURLButton3.Text = "Ok"
        '
        'LoadURLGroupBox3
        '
        Me.LoadURLGroupBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadURLGroupBox3.Controls.Add(Me.LoadURLTextBox3)
        Me.LoadURLGroupBox3.Controls.Add(Me.LoadURLButton4)
        Me.LoadURLGroupBox3.Location = New System.Drawing.Point(8, 240)
        Me.LoadURLGroupBox3.Name = "LoadURLGroupBox3"
        Me.LoadURLGroupBox3.Size = New System.Drawing.Size(272, 64)
        Me.LoadURLGroupBox3.TabIndex = 4
        Me.LoadURLGroupBox3.TabStop = False
        Me.LoadURLGroupBox3.Text = "Target"
        '
        'LoadURLTextBox3
        '
        Me.LoadURLTextBox3.Location = New System.Drawing.Point(8, 25)
        Me.LoadURLTextBox3.Name = "LoadURLTextBox3"
        Me.LoadURLTextBox3.ReadOnly = True
        Me.LoadURLTextBox3.Size = New System.Drawing.Size(160, 20)
        Me.LoadURLTextBox3.TabIndex = 4
        Me.LoadURLTextBox3.Text = AppSettingsReader1.GetValue("LoadURLTextBox3.Text", GetType(System.String))
        '
        'LoadURLButton4
        '
        Me.LoadURLButton4.Location = New System.Drawing.Point(176, 25)
        Me.LoadURLButton4.Name = "LoadURLButton4"
        Me.LoadURLButton4.Size = New System.Drawing.Size(88, 23)
        Me.LoadURLButton4.TabIndex = 3
        Me.LoadURLButton4.Text = AppSettingsReader1.GetValue("LoadURLButton4.Text", GetType(System.String))
        '
        'LoadURLGroupBox4
        '
        Me.LoadURLGroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadURLGroupBox4.Controls.Add(Me.LoadURLTextBox4)
        Me.LoadURLGroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.LoadURLGroupBox4.Name = "LoadURLGroupBox4"
        Me.LoadURLGroupBox4.Size = New System.Drawing.Size(272, 48)
        Me.LoadURLGroupBox4.TabIndex = 5
        Me.LoadURLGroupBox4.TabStop = False
        Me.LoadURLGroupBox4.Text = AppSettingsReader1.GetValue("LoadURLGroupBox4.Text", GetType(System.String))
        '
        'LoadURLTextBox4
        '
        Me.LoadURLTextBox4.Location = New System.Drawing.Point(8, 16)
        Me.LoadURLTextBox4.Name = "LoadURLTextBox4"
        Me.LoadURLTextBox4.Size = New System.Drawing.Size(256, 20)
        Me.LoadURLTextBox4.TabIndex = 0
        Me.LoadURLTextBox4.Text = AppSettingsReader1.GetValue("LoadURLTextBox4.Text", GetType(System.String))
        '
        'LoadURLDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(292, 349)
        Me.ControlBox = False
        Me.Controls.Add(Me.LoadURLGroupBox4)
        Me.Controls.Add(Me.LoadURLButton3)
        Me.Controls.Add(Me.LoadURLButton2)
        Me.Controls.Add(Me.LoadURLGroupBox2)
        Me.Controls.Add(Me.LoadURLGroupBox1)
        Me.Controls.Add(Me.LoadURLGroupBox3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoadURLDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = AppSettingsReader1.GetValue("LoadURLDialog.Text", GetType(System.String))
        Me.LoadURLGroupBox1.ResumeLayout(False)
        Me.LoadURLGroupBox2.ResumeLayout(False)
        Me.LoadURLGroupBox3.ResumeLayout(False)
        Me.LoadURLGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
