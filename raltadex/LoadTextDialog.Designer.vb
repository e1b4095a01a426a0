Partial Public Class LoadTextDialog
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
    Friend WithEvents LoadTextWebBrowser As AxSHDocVw.AxWebBrowser
    Friend WithEvents LoadTextButton4 As System.Windows.Forms.Button
    Friend WithEvents LoadTextButton3 As System.Windows.Forms.Button
    Friend WithEvents LoadTextGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadTextTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LoadTextButton1 As System.Windows.Forms.Button
    Friend WithEvents LoadTextGroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadTextTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LoadTextGroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadTextTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents LoadTextButton2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LoadTextDialog))
        Dim AppSetting As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.LoadTextWebBrowser = New AxSHDocVw.AxWebBrowser
        Me.LoadTextButton4 = New System.Windows.Forms.Button
        Me.LoadTextButton3 = New System.Windows.Forms.Button
        Me.LoadTextGroupBox2 = New System.Windows.Forms.GroupBox
        Me.LoadTextTextBox2 = New System.Windows.Forms.TextBox
        Me.LoadTextButton1 = New System.Windows.Forms.Button
        Me.LoadTextGroupBox3 = New System.Windows.Forms.GroupBox
        Me.LoadTextTextBox3 = New System.Windows.Forms.TextBox
        Me.LoadTextButton2 = New System.Windows.Forms.Button
        Me.LoadTextGroupBox4 = New System.Windows.Forms.GroupBox
        Me.LoadTextTextBox4 = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        CType(Me.LoadTextWebBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LoadTextGroupBox2.SuspendLayout()
        Me.LoadTextGroupBox3.SuspendLayout()
        Me.LoadTextGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'LoadTextWebBrowser
        '
        Me.LoadTextWebBrowser.Enabled = True
        Me.LoadTextWebBrowser.Location = New System.Drawing.Point(8, 200)
        Me.LoadTextWebBrowser.OcxState = CType(resources.GetObject("LoadTextWebBrowser.OcxState"), System.Windows.Forms.AxHost.State)
        Me.LoadTextWebBrowser.Size = New System.Drawing.Size(472, 392)
        Me.LoadTextWebBrowser.TabIndex = 3
        '
        'LoadTextButton4
        '
        Me.LoadTextButton4.Location = New System.Drawing.Point(408, 608)
        Me.LoadTextButton4.Name = "LoadTextButton4"
        Me.LoadTextButton4.TabIndex = 6
        Me.LoadTextButton4.Text = CType(AppSetting.GetValue("LoadTextButton4.Text", GetType(System.String)), String)
        '
        'LoadTextButton3
        '
        Me.LoadTextButton3.Location = New System.Drawing.Point(320, 608)
        Me.LoadTextButton3.Name = "LoadTextButton3"
        Me.LoadTextButton3.TabIndex = 5
        Me.LoadTextButton3.Text = CType(AppSetting.GetValue("LoadTextButton3.Text", GetType(System.String)), String)
        '
        'LoadTextGroupBox2
        '
        Me.LoadTextGroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadTextGroupBox2.Controls.Add(Me.LoadTextTextBox2)
        Me.LoadTextGroupBox2.Controls.Add(Me.LoadTextButton1)
        Me.LoadTextGroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.LoadTextGroupBox2.Name = "LoadTextGroupBox2"
        Me.LoadTextGroupBox2.Size = New System.Drawing.Size(272, 56)
        Me.LoadTextGroupBox2.TabIndex = 11
        Me.LoadTextGroupBox2.TabStop = False
        Me.LoadTextGroupBox2.Text = CType(AppSetting.GetValue("LoadTextGroupBox2.Text", GetType(System.String)), String)
        '
        'LoadTextTextBox2
        '
        Me.LoadTextTextBox2.Location = New System.Drawing.Point(8, 24)
        Me.LoadTextTextBox2.Name = "LoadTextTextBox2"
        Me.LoadTextTextBox2.Size = New System.Drawing.Size(160, 20)
        Me.LoadTextTextBox2.TabIndex = 2
        Me.LoadTextTextBox2.Text = CType(AppSetting.GetValue("LoadEmbedTextBox2.Text", GetType(System.String)), String)
        '
        'LoadTextButton1
        '
        Me.LoadTextButton1.Location = New System.Drawing.Point(176, 24)
        Me.LoadTextButton1.Name = "LoadTextButton1"
        Me.LoadTextButton1.Size = New System.Drawing.Size(88, 23)
        Me.LoadTextButton1.TabIndex = 1
        Me.LoadTextButton1.Text = CType(AppSetting.GetValue("LoadTextButton1.Text", GetType(System.String)), String)
        '
        'LoadTextGroupBox3
        '
        Me.LoadTextGroupBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadTextGroupBox3.Controls.Add(Me.LoadTextTextBox3)
        Me.LoadTextGroupBox3.Controls.Add(Me.LoadTextButton2)
        Me.LoadTextGroupBox3.Location = New System.Drawing.Point(8, 128)
        Me.LoadTextGroupBox3.Name = "LoadTextGroupBox3"
        Me.LoadTextGroupBox3.Size = New System.Drawing.Size(272, 56)
        Me.LoadTextGroupBox3.TabIndex = 12
        Me.LoadTextGroupBox3.TabStop = False
        Me.LoadTextGroupBox3.Text = CType(AppSetting.GetValue("LoadTextGroupBox3.Text", GetType(System.String)), String)
        '
        'LoadTextTextBox3
        '
        Me.LoadTextTextBox3.Location = New System.Drawing.Point(8, 25)
        Me.LoadTextTextBox3.Name = "LoadTextTextBox3"
        Me.LoadTextTextBox3.ReadOnly = True
        Me.LoadTextTextBox3.Size = New System.Drawing.Size(160, 20)
        Me.LoadTextTextBox3.TabIndex = 4
        Me.LoadTextTextBox3.Text = CType(AppSetting.GetValue("LoadEmbedTextBox3.Text", GetType(System.String)), String)
        '
        'LoadTextButton2
        '
        Me.LoadTextButton2.Location = New System.Drawing.Point(176, 25)
        Me.LoadTextButton2.Name = "LoadTextButton2"
        Me.LoadTextButton2.Size = New System.Drawing.Size(88, 23)
        Me.LoadTextButton2.TabIndex = 3
        Me.LoadTextButton2.Text = CType(AppSetting.GetValue("LoadEmbedButton4.Text", GetType(System.String)), String)
        '
        'LoadTextGroupBox4
        '
        Me.LoadTextGroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LoadTextGroupBox4.Controls.Add(Me.LoadTextTextBox4)
        Me.LoadTextGroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.LoadTextGroupBox4.Name = "LoadTextGroupBox4"
        Me.LoadTextGroupBox4.Size = New System.Drawing.Size(272, 48)
        Me.LoadTextGroupBox4.TabIndex = 13
        Me.LoadTextGroupBox4.TabStop = False
        Me.LoadTextGroupBox4.Text = CType(AppSetting.GetValue("LoadTextGroupBox4.Text", GetType(System.String)), String)
        '
        'LoadTextTextBox4
        '
        Me.LoadTextTextBox4.Location = New System.Drawing.Point(8, 16)
        Me.LoadTextTextBox4.Name = "LoadTextTextBox4"
        Me.LoadTextTextBox4.Size = New System.Drawing.Size(256, 20)
        Me.LoadTextTextBox4.TabIndex = 0
        Me.LoadTextTextBox4.Text = CType(AppSetting.GetValue("LoadEmbedTextBox4.Text", GetType(System.String)), String)
        '
        'LoadTextDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 637)
        Me.ControlBox = False
        Me.Controls.Add(Me.LoadTextGroupBox2)
        Me.Controls.Add(Me.LoadTextGroupBox3)
        Me.Controls.Add(Me.LoadTextGroupBox4)
        Me.Controls.Add(Me.LoadTextButton4)
        Me.Controls.Add(Me.LoadTextButton3)
        Me.Controls.Add(Me.LoadTextWebBrowser)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoadTextDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = CType(AppSetting.GetValue("LoadTextDialog.Text", GetType(System.String)), String)
        CType(Me.LoadTextWebBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LoadTextGroupBox2.ResumeLayout(False)
        Me.LoadTextGroupBox3.ResumeLayout(False)
        Me.LoadTextGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
