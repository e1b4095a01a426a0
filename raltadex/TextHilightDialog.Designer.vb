Partial Public Class TextHilightDialog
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

    Friend WithEvents HilightTextWebBrowser As AxSHDocVw.AxWebBrowser
    Friend WithEvents HilightTextButton1 As System.Windows.Forms.Button
    Friend WithEvents HilightTextButton2 As System.Windows.Forms.Button
    Friend WithEvents HilightTextEventListGrid As EventList.EventListGrid

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TextHilightDialog))
        Dim AppSettingsReader As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.HilightTextWebBrowser = New AxSHDocVw.AxWebBrowser
        Me.HilightTextEventListGrid = New raltadex.EventList.EventListGrid
        Me.HilightTextButton2 = New System.Windows.Forms.Button
        Me.HilightTextButton1 = New System.Windows.Forms.Button
        CType(Me.HilightTextWebBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HilightTextWebBrowser
        '
        Me.HilightTextWebBrowser.Enabled = True
        Me.HilightTextWebBrowser.Location = New System.Drawing.Point(8, 112)
        Me.HilightTextWebBrowser.OcxState = CType(resources.GetObject("HilightTextWebBrowser.OcxState"), System.Windows.Forms.AxHost.State)
        Me.HilightTextWebBrowser.Size = New System.Drawing.Size(472, 392)
        Me.HilightTextWebBrowser.TabIndex = 3
        '
        'HilightTextEventListGrid
        '
        Me.HilightTextEventListGrid.AutoScroll = True
        Me.HilightTextEventListGrid.Location = New System.Drawing.Point(8, 8)
        Me.HilightTextEventListGrid.Name = "HilightTextEventListGrid"
        Me.HilightTextEventListGrid.Size = New System.Drawing.Size(472, 96)
        Me.HilightTextEventListGrid.TabIndex = 4
        '
        'HilightTextButton2
        '
        Me.HilightTextButton2.Location = New System.Drawing.Point(408, 520)
        Me.HilightTextButton2.Name = "HilightTextButton2"
        Me.HilightTextButton2.TabIndex = 6
        Me.HilightTextButton2.Text = CType(AppSettingsReader.GetValue("HilightTextButton2.Text", GetType(System.String)), String)
        '
        'HilightTextButton1
        '
        Me.HilightTextButton1.Location = New System.Drawing.Point(320, 520)
        Me.HilightTextButton1.Name = "HilightTextButton1"
        Me.HilightTextButton1.TabIndex = 5
        Me.HilightTextButton1.Text = CType(AppSettingsReader.GetValue("HilightTextButton1.Text", GetType(System.String)), String)
        '
        'TextHilightDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(488, 549)
        Me.ControlBox = False
        Me.Controls.Add(Me.HilightTextButton2)
        Me.Controls.Add(Me.HilightTextButton1)
        Me.Controls.Add(Me.HilightTextEventListGrid)
        Me.Controls.Add(Me.HilightTextWebBrowser)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextHilightDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = CType(AppSettingsReader.GetValue("TextHilightDialog.Text", GetType(System.String)), String)
        CType(Me.HilightTextWebBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
