'''''''''''''Test Class'''''''''''''''
Module TextIncrustUnitTest
    ''' <summary>
    ''' Runs the test that opens the IncrustTextDialog modally.
    ''' </summary>
    Public Sub main()
        test()
    End Sub
    Public Sub test()
        Dim myDialog As IncrustTextDialog = New IncrustTextDialog
        myDialog.ShowDialog()
    End Sub
End Module
