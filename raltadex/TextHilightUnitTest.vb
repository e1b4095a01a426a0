'''''''''''''Test Class'''''''''''''''
Module TextHilightUnitTest
    ''' <summary>
    ''' Runs only the load-text dialog test; DisplayHtml is never called from this entry point.
    ''' </summary>
    Public Sub Main()
        LoadTextDialog()

    End Sub
    Sub DisplayHtml()
        Dim myDialog As TextHilightDialog = New TextHilightDialog
        myDialog.ShowDialog()
    End Sub

    Public Sub LoadTextDialog()
        Dim myDialog As LoadTextDialog = New LoadTextDialog
        myDialog.ShowDialog()
    End Sub

End Module
