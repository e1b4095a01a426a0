Partial Class PointImageDialog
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
    Friend WithEvents PointImageEventListGrid As raltadex.EventList.EventListGrid
    Friend WithEvents PointImageTextButton2 As System.Windows.Forms.Button
    Friend WithEvents PointImageTextButton1 As System.Windows.Forms.Button
    Friend WithEvents PointImageGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PointImagePanel As System.Windows.Forms.PictureBox
    Friend WithEvents DebugButton As System.Windows.Forms.Button
    Friend WithEvents PointImagePanel2 As System.Windows.Forms.Panel
    Friend WithEvents PointImagePictureBox1 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PointImageDialog))
        Me.PointImageEventListGrid = New raltadex.EventList.EventListGrid
        Me.PointImageTextButton2 = New System.Windows.Forms.Button
        Me.PointImageTextButton1 = New System.Windows.Forms.Button
        Me.PointImageGroupBox2 = New System.Windows.Forms.GroupBox
        Me.PointImagePanel = New System.Windows.Forms.PictureBox
        Me.PointImagePanel2 = New System.Windows.Forms.Panel
        Me.PointImagePictureBox1 = New System.Windows.Forms.PictureBox
        Me.DebugButton = New System.Windows.Forms.Button
        Me.PointImageGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PointImageEventListGrid
        '
        Me.PointImageEventListGrid.AutoScroll = True
        Me.PointImageEventListGrid.Location = New System.Drawing.Point(8, 8)
        Me.PointImageEventListGrid.Name = "PointImageEventListGrid"
        Me.PointImageEventListGrid.Size = New System.Drawing.Size(472, 96)
        Me.PointImageEventListGrid.TabIndex = 4
        '
        'PointImageTextButton2
        '
        Me.PointImageTextButton2.Location = New System.Drawing.Point(408, 520)
        Me.PointImageTextButton2.Name = "PointImageTextButton2"
        Me.PointImageTextButton2.TabIndex = 6
        Me.PointImageTextButton2.Text = CType(AppSettings.GetValue("PointImageButton2.Text", GetType(System.String)), String)
        '
        'PointImageTextButton1
        '
        Me.PointImageTextButton1.Location = New System.Drawing.Point(320, 520)
        Me.PointImageTextButton1.Name = "PointImageTextButton1"
        Me.PointImageTextButton1.TabIndex = 5
        Me.PointImageTextButton1.Text = CType(AppSettings.GetValue("PointImageButton1.Text", GetType(System.String)), String)
        '
        'PointImageGroupBox2
        '
        Me.PointImageGroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PointImageGroupBox2.Controls.Add(Me.PointImagePanel)
        Me.PointImageGroupBox2.Controls.Add(Me.PointImagePanel2)
        Me.PointImageGroupBox2.Controls.Add(Me.PointImagePictureBox1)
        Me.PointImageGroupBox2.Location = New System.Drawing.Point(8, 112)
        Me.PointImageGroupBox2.Name = "PointImageGroupBox2"
        Me.PointImageGroupBox2.Size = New System.Drawing.Size(472, 400)
        Me.PointImageGroupBox2.TabIndex = 7
        Me.PointImageGroupBox2.TabStop = False
        Me.PointImageGroupBox2.Text = "Image Preview"
        '
        'PointImagePanel
        '
        Me.PointImagePanel.BackColor = System.Drawing.Color.Orange
        Me.PointImagePanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PointImagePanel.Location = New System.Drawing.Point(8, 16)
        Me.PointImagePanel.Name = "PointImagePanel"
        Me.PointImagePanel.Size = New System.Drawing.Size(8, 8)
        Me.PointImagePanel.TabIndex = 7
        Me.PointImagePanel.TabStop = False
        '
        'PointImagePanel2
        '
        Me.PointImagePanel2.BackColor = System.Drawing.Color.Orange
        Me.PointImagePanel2.Location = New System.Drawing.Point(448, 24)
        Me.PointImagePanel2.Name = "PointImagePanel2"
        Me.PointImagePanel2.Size = New System.Drawing.Size(9, 9)
        Me.PointImagePanel2.TabIndex = 5
        '
        'PointImagePictureBox1
        '
        Me.PointImagePictureBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PointImagePictureBox1.Location = New System.Drawing.Point(16, 24)
        Me.PointImagePictureBox1.Name = "PointImagePictureBox1"
        Me.PointImagePictureBox1.Size = New System.Drawing.Size(448, 368)
        Me.PointImagePictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PointImagePictureBox1.TabIndex = 4
        Me.PointImagePictureBox1.TabStop = False
        '
        'DebugButton
        '
        Me.DebugButton.Location = New System.Drawing.Point(88, 520)
        Me.DebugButton.Name = "DebugButton"
        Me.DebugButton.Size = New System.Drawing.Size(96, 24)
        Me.DebugButton.TabIndex = 8
        Me.DebugButton.Text = "Debug"
        '
        'PointImageDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(488, 549)
        Me.Controls.Add(Me.DebugButton)
        Me.Controls.Add(Me.PointImageGroupBox2)
        Me.Controls.Add(Me.PointImageTextButton2)
        Me.Controls.Add(Me.PointImageTextButton1)
        Me.Controls.Add(Me.PointImageEventListGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PointImageDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = CType(AppSettings.GetValue("PointImageDialog.Text", GetType(System.String)), String)
        Me.PointImageGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
