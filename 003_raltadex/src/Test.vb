Imports System
Imports System.Diagnostics
Imports System.IO

Module Test

    Sub main()

        Dim strProcess As String = Process.GetCurrentProcess.MainModule.ModuleName
        Dim strFilename As String = System.IO.Path.GetFileNameWithoutExtension(strProcess)
        Dim ap() As System.Diagnostics.Process
        ap = System.Diagnostics.Process.GetProcessesByName(strFilename)

        ' The list includes this process, so more than one means another instance with the same
        ' executable name is already running.
        If ap.Length > 1 Then Exit Sub
        GuiUnitTest.Main()
    End Sub

    Sub BrowserVideoUnitTestMain()

        Dim myDialog As BrowserVideoUnitTest = New BrowserVideoUnitTest
        myDialog.ShowDialog()
    End Sub

End Module
