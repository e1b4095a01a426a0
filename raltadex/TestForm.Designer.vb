Partial Public Class TestForm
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

    Friend WithEvents SaveMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents LoadMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CloseMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ProjectMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents SaveAsMenuItem As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.ProjectMenuItem = New System.Windows.Forms.MenuItem
        Me.NewMenuItem = New System.Windows.Forms.MenuItem
        Me.LoadMenuItem = New System.Windows.Forms.MenuItem
        Me.SaveMenuItem = New System.Windows.Forms.MenuItem
        Me.SaveAsMenuItem = New System.Windows.Forms.MenuItem
        Me.CloseMenuItem = New System.Windows.Forms.MenuItem
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ProjectMenuItem})
        '
        'ProjectMenuItem
        '
        Me.ProjectMenuItem.Index = 0
        Me.ProjectMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.NewMenuItem, Me.LoadMenuItem, Me.SaveMenuItem, Me.SaveAsMenuItem, Me.CloseMenuItem})
        Me.ProjectMenuItem.Text = "Project"
        '
        'NewMenuItem
        '
        Me.NewMenuItem.Index = 0
        Me.NewMenuItem.Text = "New"
        '
        'LoadMenuItem
        '
        Me.LoadMenuItem.Index = 1
        Me.LoadMenuItem.Text = "Load"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Index = 2
        Me.SaveMenuItem.Text = "Save"
        '
        'SaveAsMenuItem
        '
        Me.SaveAsMenuItem.Index = 3
        Me.SaveAsMenuItem.Text = "SaveAs"
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Index = 4
        Me.CloseMenuItem.Text = "Close"
        '
        'TestForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 321)
        Me.Menu = Me.MainMenu1
        Me.Name = "TestForm"
        Me.Text = "AppForm"

    End Sub

End Class
