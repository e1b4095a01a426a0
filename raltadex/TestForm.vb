' Keeps this form's File menu in step with shared application state and forwards each menu command
' to the application proxy singleton. The constructor registers the form as an observer for the
' Menu1 item type and then syncs the menus once. After that, `UpdateItem` reads named Boolean
' flags from the shared state and sets each menu item's `Enabled` from them. Each click handler
' only calls the matching project operation on the proxy.
Option Strict On

Partial Public Class TestForm
    Implements Application.Observer

    Sub New()
        MyBase.new()
        InitializeComponent()
        ' Registers before the first sync, so any later Menu1 change can reach this form through
        ' `UpdateItem`.
        Application.ApplicationProxy.GetInstance.ApplicationState.AddItemState(Application.ApplicationState.ItemType.Menu1, Me)
        ' Initial sync, so the menus show the current state at once instead of waiting for the
        ' first change.
        UpdateItem(Application.ApplicationState.ItemType.Menu1)
    End Sub

    Public Sub UpdateItem(ByVal T As Application.ApplicationState.ItemType) Implements Application.Observer.UpdateItem
        Dim ap As Application.ApplicationProxy = Application.ApplicationProxy.getInstance

        ' Only Menu1 is handled; any other item type passed in changes nothing.
        Select Case T
            Case Application.ApplicationState.ItemType.Menu1
                With ap
                    ' Each flag is looked up by its string key; a value of Nothing converts to
                    ' False and disables the item.
                    NewMenuItem.Enabled = CType(ap.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "NewEnabled"), Boolean)
                    ProjectMenuItem.Enabled = CType(ap.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "ProjectEnabled"), Boolean)
                    SaveMenuItem.Enabled = CType(ap.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "SaveEnabled"), Boolean)
                    SaveAsMenuItem.Enabled = CType(ap.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "SaveAsEnabled"), Boolean)
                    LoadMenuItem.Enabled = CType(ap.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "LoadEnabled"), Boolean)
                    CloseMenuItem.Enabled = CType(ap.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "CloseEnabled"), Boolean)
                End With
        End Select
    End Sub
    Private Sub NewMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewMenuItem.Click
        Application.ApplicationProxy.GetInstance.NewProject()

    End Sub

    Private Sub LoadMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadMenuItem.Click
        ' The project is loaded from this fixed path; no file is chosen by the user.
        Application.ApplicationProxy.GetInstance.LoadProject("d:\project.wtm")

    End Sub

    Private Sub SaveMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click
        Application.ApplicationProxy.GetInstance.SaveProject()

    End Sub

    Private Sub SaveAsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsMenuItem.Click
        ' Save As likewise writes to a fixed path.
        Application.ApplicationProxy.GetInstance.SaveProjectAs("d:\project2.wtm")
    End Sub

    Private Sub CloseMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseMenuItem.Click
        Application.ApplicationProxy.GetInstance.CloseProject()

    End Sub
End Class
