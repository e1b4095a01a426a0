Imports System.Runtime.Serialization.Formatters.Binary

''' <SUMMARY>
''' This is a unit test to export a Powerpoint presentation
''' </SUMMARY>
Public Module PPTExportUnitTest

    Public Sub main()
        Dim mypppt As raltadex.Strategies.PowerpointExport
        ' Constructing the exporter on a fixed local file is the whole test.
        mypppt = New raltadex.Strategies.PowerpointExport("D:\Mes Documents\diapo.ppt", "")
    End Sub

End Module
