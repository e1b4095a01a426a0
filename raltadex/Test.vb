' Starts the application. It quits if another process with this executable's name is already
' running, then shows a splash form and runs the main window, passing the first command-line
' argument or an empty string when there is none.
Imports System
Imports System.Diagnostics
Imports System.IO

Module Test

    Sub main(ByVal args() As String)

        Dim strProcess As String = Process.GetCurrentProcess.MainModule.ModuleName
        Dim strFilename As String = System.IO.Path.GetFileNameWithoutExtension(strProcess)
        Dim ap() As System.Diagnostics.Process
        ap = System.Diagnostics.Process.GetProcessesByName(strFilename)

        ' The list includes this process, so more than one entry means another instance exists.
        If ap.Length > 1 Then Exit Sub

        ' The splash shows while the main window is built; the constructor closes it.
        Dim fp As New FirstProgress
        fp.Show()
        fp.Refresh()
        Dim project As String = ""
        If args.Length > 0 Then project = args(0)
        System.Windows.Forms.Application.Run(New MainWindow(fp, New String() {project}))
    End Sub

    Sub BrowserVideoUnitTestMain()

        Dim myDialog As BrowserVideoUnitTest = New BrowserVideoUnitTest
        myDialog.ShowDialog()
    End Sub

End Module
