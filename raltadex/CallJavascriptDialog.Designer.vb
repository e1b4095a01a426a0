Partial Class CallJavascriptDialog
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
    Friend WithEvents CallJavascriptGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CallJavascriptTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CallJavascriptGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CallJavascriptTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CallJavascriptLabel1 As System.Windows.Forms.Label
    Friend WithEvents CallJavascriptComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CallJavascriptGroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CallJavascriptTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CallJavascriptButton1 As System.Windows.Forms.Button
    Friend WithEvents CallJavascriptButton2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.CallJavascriptGroupBox1 = New System.Windows.Forms.GroupBox
        Me.CallJavascriptTextBox1 = New System.Windows.Forms.TextBox
        Me.CallJavascriptGroupBox2 = New System.Windows.Forms.GroupBox
        Me.CallJavascriptTextBox2 = New System.Windows.Forms.TextBox
        Me.CallJavascriptLabel1 = New System.Windows.Forms.Label
        Me.CallJavascriptComboBox1 = New System.Windows.Forms.ComboBox
        Me.CallJavascriptGroupBox3 = New System.Windows.Forms.GroupBox
        Me.CallJavascriptTextBox3 = New System.Windows.Forms.TextBox
        Me.CallJavascriptButton1 = New System.Windows.Forms.Button
        Me.CallJavascriptButton2 = New System.Windows.Forms.Button
        Me.CallJavascriptGroupBox1.SuspendLayout()
        Me.CallJavascriptGroupBox2.SuspendLayout()
        Me.CallJavascriptGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'CallJavascriptGroupBox1
        '
        Me.CallJavascriptGroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CallJavascriptGroupBox1.Controls.Add(Me.CallJavascriptTextBox1)
        Me.CallJavascriptGroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.CallJavascriptGroupBox1.Name = "CallJavascriptGroupBox1"
        Me.CallJavascriptGroupBox1.Size = New System.Drawing.Size(272, 48)
        Me.CallJavascriptGroupBox1.TabIndex = 0
        Me.CallJavascriptGroupBox1.TabStop = False
        Me.CallJavascriptGroupBox1.Text = AppSettingsReader1.GetValue("CallJavascriptGroupBox1.Text", GetType(System.String))
        '
        'CallJavascriptTextBox1
        '
        Me.CallJavascriptTextBox1.Location = New System.Drawing.Point(8, 16)
        Me.CallJavascriptTextBox1.Name = "CallJavascriptTextBox1"
        Me.CallJavascriptTextBox1.Size = New System.Drawing.Size(256, 20)
        Me.CallJavascriptTextBox1.TabIndex = 0
        '
        'CallJavascriptGroupBox2
        '
        Me.CallJavascriptGroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CallJavascriptGroupBox2.Controls.Add(Me.CallJavascriptTextBox2)
        Me.CallJavascriptGroupBox2.Controls.Add(Me.CallJavascriptLabel1)
        Me.CallJavascriptGroupBox2.Controls.Add(Me.CallJavascriptComboBox1)
        Me.CallJavascriptGroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.CallJavascriptGroupBox2.Name = "CallJavascriptGroupBox2"
        Me.CallJavascriptGroupBox2.Size = New System.Drawing.Size(272, 96)
        Me.CallJavascriptGroupBox2.TabIndex = 1
        Me.CallJavascriptGroupBox2.TabStop = False
        Me.CallJavascriptGroupBox2.Text = AppSettingsReader1.GetValue("CallJavascriptGroupBox2.Text", GetType(System.String))
        '
        'CallJavascriptTextBox2
        '
        Me.CallJavascriptTextBox2.Location = New System.Drawing.Point(8, 16)
        Me.CallJavascriptTextBox2.Name = "CallJavascriptTextBox2"
        Me.CallJavascriptTextBox2.Size = New System.Drawing.Size(256, 20)
        Me.CallJavascriptTextBox2.TabIndex = 0
        '
        'CallJavascriptLabel1
        '
        Me.CallJavascriptLabel1.Location = New System.Drawing.Point(8, 44)
        Me.CallJavascriptLabel1.Name = "CallJavascriptLabel1"
        Me.CallJavascriptLabel1.Size = New System.Drawing.Size(256, 16)
        Me.CallJavascriptLabel1.Text = AppSettingsReader1.GetValue("CallJavascriptLabel1.Text", GetType(System.String))
        '
        'CallJavascriptComboBox1
        '
        Me.CallJavascriptComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CallJavascriptComboBox1.Location = New System.Drawing.Point(8, 64)
        Me.CallJavascriptComboBox1.Name = "CallJavascriptComboBox1"
        Me.CallJavascriptComboBox1.Size = New System.Drawing.Size(256, 21)
        Me.CallJavascriptComboBox1.TabIndex = 1
        '
        'CallJavascriptGroupBox3
        '
        Me.CallJavascriptGroupBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CallJavascriptGroupBox3.Controls.Add(Me.CallJavascriptTextBox3)
        Me.CallJavascriptGroupBox3.Location = New System.Drawing.Point(8, 168)
        Me.CallJavascriptGroupBox3.Name = "CallJavascriptGroupBox3"
        Me.CallJavascriptGroupBox3.Size = New System.Drawing.Size(272, 48)
        Me.CallJavascriptGroupBox3.TabIndex = 2
        Me.CallJavascriptGroupBox3.TabStop = False
        Me.CallJavascriptGroupBox3.Text = AppSettingsReader1.GetValue("CallJavascriptGroupBox3.Text", GetType(System.String))
        '
        'CallJavascriptTextBox3
        '
        Me.CallJavascriptTextBox3.Location = New System.Drawing.Point(8, 16)
        Me.CallJavascriptTextBox3.Name = "CallJavascriptTextBox3"
        Me.CallJavascriptTextBox3.Size = New System.Drawing.Size(256, 20)
        Me.CallJavascriptTextBox3.TabIndex = 0
        Me.CallJavascriptTextBox3.Text = AppSettingsReader1.GetValue("CallJavascriptTextBox3.Text", GetType(System.String))
        '
        'CallJavascriptButton1
        '
        Me.CallJavascriptButton1.Location = New System.Drawing.Point(120, 224)
        Me.CallJavascriptButton1.Name = "CallJavascriptButton1"
        Me.CallJavascriptButton1.TabIndex = 3
        Me.CallJavascriptButton1.Text = AppSettingsReader1.GetValue("CallJavascriptButton1.Text", GetType(System.String))
        '
        'CallJavascriptButton2
        '
        Me.CallJavascriptButton2.Location = New System.Drawing.Point(208, 224)
        Me.CallJavascriptButton2.Name = "CallJavascriptButton2"
        Me.CallJavascriptButton2.TabIndex = 4
        Me.CallJavascriptButton2.Text = AppSettingsReader1.GetValue("CallJavascriptButton2.Text", GetType(System.String))
        '
        'CallJavascriptDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 256)
        Me.ControlBox = False
        Me.Controls.Add(Me.CallJavascriptGroupBox1)
        Me.Controls.Add(Me.CallJavascriptGroupBox2)
        Me.Controls.Add(Me.CallJavascriptGroupBox3)
        Me.Controls.Add(Me.CallJavascriptButton1)
        Me.Controls.Add(Me.CallJavascriptButton2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CallJavascriptDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = AppSettingsReader1.GetValue("CallJavascriptDialog.Text", GetType(System.String))
        Me.CallJavascriptGroupBox1.ResumeLayout(False)
        Me.CallJavascriptGroupBox2.ResumeLayout(False)
        Me.CallJavascriptGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
