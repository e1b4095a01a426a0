Partial Class DestinationDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents DestinationTabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents DestinationTabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DestinationTabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DestinationWebLabel1 As System.Windows.Forms.Label
    Friend WithEvents DestinationWebLabel2 As System.Windows.Forms.Label
    Friend WithEvents DestinationWebLabel3 As System.Windows.Forms.Label
    Friend WithEvents DestinationWebTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationWebTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationWebTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationWebTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationWebLabel4 As System.Windows.Forms.Label
    Friend WithEvents DestinationWebLabel5 As System.Windows.Forms.Label
    Friend WithEvents DestinationWebTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationBroadcastLabel5 As System.Windows.Forms.Label
    Friend WithEvents DestinationBroadcastLabel4 As System.Windows.Forms.Label
    Friend WithEvents DestinationBroadcastLabel3 As System.Windows.Forms.Label
    Friend WithEvents DestinationBroadcastLabel2 As System.Windows.Forms.Label
    Friend WithEvents DestinationBroadcastLabel1 As System.Windows.Forms.Label
    Friend WithEvents DestinationBroadcastTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationBroadcastTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationBroadcastTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationBroadcastTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationBroadcastTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationButton2 As System.Windows.Forms.Button
    Friend WithEvents DestinationButton1 As System.Windows.Forms.Button
    Friend WithEvents DestinationCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents DestinationBroadcastTextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationBroadcastLabel6 As System.Windows.Forms.Label
    Friend WithEvents DestinationWebTextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DestinationWebLabel6 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DestinationDialog))
        Dim AppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.DestinationTabControl1 = New System.Windows.Forms.TabControl
        Me.DestinationTabPage1 = New System.Windows.Forms.TabPage
        Me.DestinationWebLabel6 = New System.Windows.Forms.Label
        Me.DestinationWebTextBox6 = New System.Windows.Forms.TextBox
        Me.DestinationCheckBox1 = New System.Windows.Forms.CheckBox
        Me.DestinationWebLabel5 = New System.Windows.Forms.Label
        Me.DestinationWebTextBox5 = New System.Windows.Forms.TextBox
        Me.DestinationWebLabel4 = New System.Windows.Forms.Label
        Me.DestinationWebTextBox4 = New System.Windows.Forms.TextBox
        Me.DestinationWebLabel3 = New System.Windows.Forms.Label
        Me.DestinationWebTextBox3 = New System.Windows.Forms.TextBox
        Me.DestinationWebLabel2 = New System.Windows.Forms.Label
        Me.DestinationWebTextBox2 = New System.Windows.Forms.TextBox
        Me.DestinationWebLabel1 = New System.Windows.Forms.Label
        Me.DestinationWebTextBox1 = New System.Windows.Forms.TextBox
        Me.DestinationTabPage2 = New System.Windows.Forms.TabPage
        Me.DestinationBroadcastLabel6 = New System.Windows.Forms.Label
        Me.DestinationBroadcastTextBox6 = New System.Windows.Forms.TextBox
        Me.DestinationBroadcastLabel5 = New System.Windows.Forms.Label
        Me.DestinationBroadcastTextBox5 = New System.Windows.Forms.TextBox
        Me.DestinationBroadcastLabel4 = New System.Windows.Forms.Label
        Me.DestinationBroadcastTextBox4 = New System.Windows.Forms.TextBox
        Me.DestinationBroadcastLabel3 = New System.Windows.Forms.Label
        Me.DestinationBroadcastTextBox3 = New System.Windows.Forms.TextBox
        Me.DestinationBroadcastLabel2 = New System.Windows.Forms.Label
        Me.DestinationBroadcastTextBox2 = New System.Windows.Forms.TextBox
        Me.DestinationBroadcastLabel1 = New System.Windows.Forms.Label
        Me.DestinationBroadcastTextBox1 = New System.Windows.Forms.TextBox
        Me.DestinationButton2 = New System.Windows.Forms.Button
        Me.DestinationButton1 = New System.Windows.Forms.Button
        Me.DestinationTabControl1.SuspendLayout()
        Me.DestinationTabPage1.SuspendLayout()
        Me.DestinationTabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DestinationTabControl1
        '
        Me.DestinationTabControl1.Controls.Add(Me.DestinationTabPage1)
        Me.DestinationTabControl1.Controls.Add(Me.DestinationTabPage2)
        Me.DestinationTabControl1.Location = New System.Drawing.Point(0, 8)
        Me.DestinationTabControl1.Name = "DestinationTabControl1"
        Me.DestinationTabControl1.SelectedIndex = 0
        Me.DestinationTabControl1.Size = New System.Drawing.Size(352, 312)
        Me.DestinationTabControl1.TabIndex = 0
        '
        'DestinationTabPage1
        '
        Me.DestinationTabPage1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebLabel6)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebTextBox6)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationCheckBox1)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebLabel5)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebTextBox5)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebLabel4)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebTextBox4)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebLabel3)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebTextBox3)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebLabel2)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebTextBox2)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebLabel1)
        Me.DestinationTabPage1.Controls.Add(Me.DestinationWebTextBox1)
        Me.DestinationTabPage1.Location = New System.Drawing.Point(4, 22)
        Me.DestinationTabPage1.Name = "DestinationTabPage1"
        Me.DestinationTabPage1.Size = New System.Drawing.Size(344, 286)
        Me.DestinationTabPage1.TabIndex = 0
        Me.DestinationTabPage1.Text = "Web Server Settings"
        '
        'DestinationWebLabel6
        '
        Me.DestinationWebLabel6.BackColor = System.Drawing.Color.Transparent
        Me.DestinationWebLabel6.Location = New System.Drawing.Point(24, 192)
        Me.DestinationWebLabel6.Name = "DestinationWebLabel6"
        Me.DestinationWebLabel6.Size = New System.Drawing.Size(72, 40)
        Me.DestinationWebLabel6.TabIndex = 22
        Me.DestinationWebLabel6.Text = "Presentation Directory URL"
        '
        'DestinationWebTextBox6
        '
        Me.DestinationWebTextBox6.Location = New System.Drawing.Point(104, 192)
        Me.DestinationWebTextBox6.Name = "DestinationWebTextBox6"
        Me.DestinationWebTextBox6.Size = New System.Drawing.Size(168, 20)
        Me.DestinationWebTextBox6.TabIndex = 11
        Me.DestinationWebTextBox6.Text = ""
        '
        'DestinationCheckBox1
        '
        Me.DestinationCheckBox1.Location = New System.Drawing.Point(104, 232)
        Me.DestinationCheckBox1.Name = "DestinationCheckBox1"
        Me.DestinationCheckBox1.Size = New System.Drawing.Size(232, 32)
        Me.DestinationCheckBox1.TabIndex = 10
        Me.DestinationCheckBox1.Text = "Send video to a broadcast server"
        '
        'DestinationWebLabel5
        '
        Me.DestinationWebLabel5.BackColor = System.Drawing.Color.Transparent
        Me.DestinationWebLabel5.Location = New System.Drawing.Point(24, 142)
        Me.DestinationWebLabel5.Name = "DestinationWebLabel5"
        Me.DestinationWebLabel5.Size = New System.Drawing.Size(56, 40)
        Me.DestinationWebLabel5.TabIndex = 9
        Me.DestinationWebLabel5.Text = "Remote Directory"
        '
        'DestinationWebTextBox5
        '
        Me.DestinationWebTextBox5.Location = New System.Drawing.Point(104, 152)
        Me.DestinationWebTextBox5.Name = "DestinationWebTextBox5"
        Me.DestinationWebTextBox5.Size = New System.Drawing.Size(168, 20)
        Me.DestinationWebTextBox5.TabIndex = 8
        Me.DestinationWebTextBox5.Text = ""
        '
        'DestinationWebLabel4
        '
        Me.DestinationWebLabel4.BackColor = System.Drawing.Color.Transparent
        Me.DestinationWebLabel4.Location = New System.Drawing.Point(24, 119)
        Me.DestinationWebLabel4.Name = "DestinationWebLabel4"
        Me.DestinationWebLabel4.Size = New System.Drawing.Size(56, 23)
        Me.DestinationWebLabel4.TabIndex = 7
        Me.DestinationWebLabel4.Text = "Password"
        '
        'DestinationWebTextBox4
        '
        Me.DestinationWebTextBox4.Location = New System.Drawing.Point(104, 120)
        Me.DestinationWebTextBox4.Name = "DestinationWebTextBox4"
        Me.DestinationWebTextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.DestinationWebTextBox4.TabIndex = 6
        Me.DestinationWebTextBox4.Text = ""
        '
        'DestinationWebLabel3
        '
        Me.DestinationWebLabel3.BackColor = System.Drawing.Color.Transparent
        Me.DestinationWebLabel3.Location = New System.Drawing.Point(24, 87)
        Me.DestinationWebLabel3.Name = "DestinationWebLabel3"
        Me.DestinationWebLabel3.Size = New System.Drawing.Size(56, 23)
        Me.DestinationWebLabel3.TabIndex = 5
        Me.DestinationWebLabel3.Text = "Login"
        '
        'DestinationWebTextBox3
        '
        Me.DestinationWebTextBox3.Location = New System.Drawing.Point(104, 88)
        Me.DestinationWebTextBox3.Name = "DestinationWebTextBox3"
        Me.DestinationWebTextBox3.TabIndex = 4
        Me.DestinationWebTextBox3.Text = ""
        '
        'DestinationWebLabel2
        '
        Me.DestinationWebLabel2.BackColor = System.Drawing.Color.Transparent
        Me.DestinationWebLabel2.Location = New System.Drawing.Point(24, 55)
        Me.DestinationWebLabel2.Name = "DestinationWebLabel2"
        Me.DestinationWebLabel2.Size = New System.Drawing.Size(64, 23)
        Me.DestinationWebLabel2.TabIndex = 3
        Me.DestinationWebLabel2.Text = "Port"
        '
        'DestinationWebTextBox2
        '
        Me.DestinationWebTextBox2.Location = New System.Drawing.Point(104, 56)
        Me.DestinationWebTextBox2.Name = "DestinationWebTextBox2"
        Me.DestinationWebTextBox2.Size = New System.Drawing.Size(40, 20)
        Me.DestinationWebTextBox2.TabIndex = 2
        Me.DestinationWebTextBox2.Text = "21"
        '
        'DestinationWebLabel1
        '
        Me.DestinationWebLabel1.BackColor = System.Drawing.Color.Transparent
        Me.DestinationWebLabel1.Location = New System.Drawing.Point(24, 23)
        Me.DestinationWebLabel1.Name = "DestinationWebLabel1"
        Me.DestinationWebLabel1.Size = New System.Drawing.Size(64, 23)
        Me.DestinationWebLabel1.TabIndex = 1
        Me.DestinationWebLabel1.Text = "Host"
        '
        'DestinationWebTextBox1
        '
        Me.DestinationWebTextBox1.Location = New System.Drawing.Point(104, 24)
        Me.DestinationWebTextBox1.Name = "DestinationWebTextBox1"
        Me.DestinationWebTextBox1.Size = New System.Drawing.Size(168, 20)
        Me.DestinationWebTextBox1.TabIndex = 0
        Me.DestinationWebTextBox1.Text = ""
        '
        'DestinationTabPage2
        '
        Me.DestinationTabPage2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastLabel6)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastTextBox6)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastLabel5)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastTextBox5)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastLabel4)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastTextBox4)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastLabel3)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastTextBox3)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastLabel2)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastTextBox2)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastLabel1)
        Me.DestinationTabPage2.Controls.Add(Me.DestinationBroadcastTextBox1)
        Me.DestinationTabPage2.Location = New System.Drawing.Point(4, 22)
        Me.DestinationTabPage2.Name = "DestinationTabPage2"
        Me.DestinationTabPage2.Size = New System.Drawing.Size(344, 286)
        Me.DestinationTabPage2.TabIndex = 1
        Me.DestinationTabPage2.Text = "Streaming Server Settings"
        '
        'DestinationBroadcastLabel6
        '
        Me.DestinationBroadcastLabel6.BackColor = System.Drawing.Color.Transparent
        Me.DestinationBroadcastLabel6.Location = New System.Drawing.Point(24, 182)
        Me.DestinationBroadcastLabel6.Name = "DestinationBroadcastLabel6"
        Me.DestinationBroadcastLabel6.Size = New System.Drawing.Size(56, 40)
        Me.DestinationBroadcastLabel6.TabIndex = 21
        Me.DestinationBroadcastLabel6.Text = CType(AppSettings.GetValue("DestinationBroadcastLabel6.Text", GetType(System.String)), String)
        '
        'DestinationBroadcastTextBox6
        '
        Me.DestinationBroadcastTextBox6.Location = New System.Drawing.Point(104, 192)
        Me.DestinationBroadcastTextBox6.Name = "DestinationBroadcastTextBox6"
        Me.DestinationBroadcastTextBox6.Size = New System.Drawing.Size(168, 20)
        Me.DestinationBroadcastTextBox6.TabIndex = 20
        Me.DestinationBroadcastTextBox6.Text = ""
        '
        'DestinationBroadcastLabel5
        '
        Me.DestinationBroadcastLabel5.BackColor = System.Drawing.Color.Transparent
        Me.DestinationBroadcastLabel5.Location = New System.Drawing.Point(24, 146)
        Me.DestinationBroadcastLabel5.Name = "DestinationBroadcastLabel5"
        Me.DestinationBroadcastLabel5.Size = New System.Drawing.Size(56, 32)
        Me.DestinationBroadcastLabel5.TabIndex = 19
        Me.DestinationBroadcastLabel5.Text = "Remote Directory"
        '
        'DestinationBroadcastTextBox5
        '
        Me.DestinationBroadcastTextBox5.Location = New System.Drawing.Point(104, 152)
        Me.DestinationBroadcastTextBox5.Name = "DestinationBroadcastTextBox5"
        Me.DestinationBroadcastTextBox5.Size = New System.Drawing.Size(168, 20)
        Me.DestinationBroadcastTextBox5.TabIndex = 18
        Me.DestinationBroadcastTextBox5.Text = ""
        '
        'DestinationBroadcastLabel4
        '
        Me.DestinationBroadcastLabel4.BackColor = System.Drawing.Color.Transparent
        Me.DestinationBroadcastLabel4.Location = New System.Drawing.Point(24, 119)
        Me.DestinationBroadcastLabel4.Name = "DestinationBroadcastLabel4"
        Me.DestinationBroadcastLabel4.Size = New System.Drawing.Size(56, 23)
        Me.DestinationBroadcastLabel4.TabIndex = 17
        Me.DestinationBroadcastLabel4.Text = "Password"
        '
        'DestinationBroadcastTextBox4
        '
        Me.DestinationBroadcastTextBox4.Location = New System.Drawing.Point(104, 120)
        Me.DestinationBroadcastTextBox4.Name = "DestinationBroadcastTextBox4"
        Me.DestinationBroadcastTextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.DestinationBroadcastTextBox4.TabIndex = 16
        Me.DestinationBroadcastTextBox4.Text = ""
        '
        'DestinationBroadcastLabel3
        '
        Me.DestinationBroadcastLabel3.BackColor = System.Drawing.Color.Transparent
        Me.DestinationBroadcastLabel3.Location = New System.Drawing.Point(24, 87)
        Me.DestinationBroadcastLabel3.Name = "DestinationBroadcastLabel3"
        Me.DestinationBroadcastLabel3.Size = New System.Drawing.Size(56, 23)
        Me.DestinationBroadcastLabel3.TabIndex = 15
        Me.DestinationBroadcastLabel3.Text = "Login"
        '
        'DestinationBroadcastTextBox3
        '
        Me.DestinationBroadcastTextBox3.Location = New System.Drawing.Point(104, 88)
        Me.DestinationBroadcastTextBox3.Name = "DestinationBroadcastTextBox3"
        Me.DestinationBroadcastTextBox3.TabIndex = 14
        Me.DestinationBroadcastTextBox3.Text = ""
        '
        'DestinationBroadcastLabel2
        '
        Me.DestinationBroadcastLabel2.BackColor = System.Drawing.Color.Transparent
        Me.DestinationBroadcastLabel2.Location = New System.Drawing.Point(24, 55)
        Me.DestinationBroadcastLabel2.Name = "DestinationBroadcastLabel2"
        Me.DestinationBroadcastLabel2.Size = New System.Drawing.Size(64, 23)
        Me.DestinationBroadcastLabel2.TabIndex = 13
        Me.DestinationBroadcastLabel2.Text = "Port"
        '
        'DestinationBroadcastTextBox2
        '
        Me.DestinationBroadcastTextBox2.Location = New System.Drawing.Point(104, 56)
        Me.DestinationBroadcastTextBox2.Name = "DestinationBroadcastTextBox2"
        Me.DestinationBroadcastTextBox2.Size = New System.Drawing.Size(40, 20)
        Me.DestinationBroadcastTextBox2.TabIndex = 12
        Me.DestinationBroadcastTextBox2.Text = "21"
        '
        'DestinationBroadcastLabel1
        '
        Me.DestinationBroadcastLabel1.BackColor = System.Drawing.Color.Transparent
        Me.DestinationBroadcastLabel1.Location = New System.Drawing.Point(24, 23)
        Me.DestinationBroadcastLabel1.Name = "DestinationBroadcastLabel1"
        Me.DestinationBroadcastLabel1.Size = New System.Drawing.Size(64, 23)
        Me.DestinationBroadcastLabel1.TabIndex = 11
        Me.DestinationBroadcastLabel1.Text = "Host"
        '
        'DestinationBroadcastTextBox1
        '
        Me.DestinationBroadcastTextBox1.Location = New System.Drawing.Point(104, 24)
        Me.DestinationBroadcastTextBox1.Name = "DestinationBroadcastTextBox1"
        Me.DestinationBroadcastTextBox1.Size = New System.Drawing.Size(168, 20)
        Me.DestinationBroadcastTextBox1.TabIndex = 10
        Me.DestinationBroadcastTextBox1.Text = ""
        '
        'DestinationButton2
        '
        Me.DestinationButton2.Location = New System.Drawing.Point(272, 328)
        Me.DestinationButton2.Name = "DestinationButton2"
        Me.DestinationButton2.TabIndex = 9
        Me.DestinationButton2.Text = "Ok"
        '
        'DestinationButton1
        '
        Me.DestinationButton1.Location = New System.Drawing.Point(184, 328)
        Me.DestinationButton1.Name = "DestinationButton1"
        Me.DestinationButton1.TabIndex = 8
        Me.DestinationButton1.Text = "Cancel"
        '
        'DestinationDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(352, 357)
        Me.ControlBox = False
        Me.Controls.Add(Me.DestinationButton2)
        Me.Controls.Add(Me.DestinationButton1)
        Me.Controls.Add(Me.DestinationTabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DestinationDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Destination Settings"
        Me.DestinationTabControl1.ResumeLayout(False)
        Me.DestinationTabPage1.ResumeLayout(False)
        Me.DestinationTabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
