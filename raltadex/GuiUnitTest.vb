''' <summary>
''' Test entry point that opens the main window as a modal dialog and blocks until it is closed.
''' </summary>
Public Module GuiUnitTest

    Sub Main()
        DisplayGuiTest()
    End Sub

    Sub DisplayGuiTest()
        Dim myDialog As MainWindow = New MainWindow
        myDialog.ShowDialog()
    End Sub
End Module
