Partial Class PersonalizedMainMenu
    Inherits System.Windows.Forms.UserControl

    'La méthode substituée Dispose du UserControl permet de nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents FileMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents HelpMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents FileButton As raltadex.PersonalizedButton
    Friend WithEvents HelpButton As raltadex.PersonalizedButton
    Friend WithEvents New_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Load_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Save_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SaveAs_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Exit_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Help_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents About_MenuItem As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FileMenu = New System.Windows.Forms.ContextMenu
        Me.New_MenuItem = New System.Windows.Forms.MenuItem()
        Me.Load_MenuItem = New System.Windows.Forms.MenuItem()
        Me.Save_MenuItem = New System.Windows.Forms.MenuItem()
        Me.SaveAs_MenuItem = New System.Windows.Forms.MenuItem()
        Me.Exit_MenuItem = New System.Windows.Forms.MenuItem()
        Me.HelpMenu = New System.Windows.Forms.ContextMenu
        Me.Help_MenuItem = New System.Windows.Forms.MenuItem()
        Me.About_MenuItem = New System.Windows.Forms.MenuItem()
        Me.FileButton = New PersonalizedButton
        Me.HelpButton = New PersonalizedButton
        Me.SuspendLayout()
        '
        'FileMenu
        '
        Me.FileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.New_MenuItem, Me.Load_MenuItem, Me.Save_MenuItem, Me.SaveAs_MenuItem, Me.Exit_MenuItem})
        '
        'New_MenuItem
        '
        Me.New_MenuItem.Index = 0
        Me.New_MenuItem.Text = "New"
        '
        'Load_MenuItem
        '
        Me.Load_MenuItem.Index = 1
        Me.Load_MenuItem.Text = "Load"
        '
        'Save_MenuItem
        '
        Me.Save_MenuItem.Index = 2
        Me.Save_MenuItem.Text = "Save"
        '
        'SaveAs_MenuItem
        '
        Me.SaveAs_MenuItem.Index = 3
        Me.SaveAs_MenuItem.Text = "Save as..."
        '
        'Exit_MenuItem
        '
        Me.Exit_MenuItem.Index = 4
        Me.Exit_MenuItem.Text = "Exit"
        '
        'HelpMenu
        '
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Help_MenuItem, Me.About_MenuItem})
        '
        'Help_MenuItem
        '
        Me.Help_MenuItem.Index = 0
        Me.Help_MenuItem.Text = "Help"
        '
        'About_MenuItem
        '
        Me.About_MenuItem.Index = 1
        Me.About_MenuItem.Text = "About..."
        '
        'FileButton
        '
        Me.FileButton.Location = New System.Drawing.Point(0, 0)
        Me.FileButton.Name = "FileButton"
        Me.FileButton.Size = New System.Drawing.Size(32, 16)
        Me.FileButton.TabIndex = 0
        Me.FileButton.Text = "File"
        Me.FileButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point(40, 0)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(8, 16)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Text = "?"
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PersonalizedMainMenu
        '
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.FileButton)
        Me.Name = "PersonalizedMainMenu"
        Me.Size = New System.Drawing.Size(56, 16)
        Me.ResumeLayout(False)

    End Sub

End Class
