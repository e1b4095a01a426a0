''' <SUMMARY>
''' This unit test file is only an int to put all the test sub in.
''' </SUMMARY>
Module LayoutBuilderUnitTest

    ''' <summary>
    ''' The entry point runs only the serialization test; LayoutBuilderTest is never called from
    ''' here.
    ''' </summary>
    Sub Main()
        LayoutBuildSerialize()
    End Sub

    Public Sub LayoutBuilderTest()
        Dim myDialog As LayoutChooser = New LayoutChooser
        myDialog.ShowDialog()
    End Sub

    Public Sub LayoutBuildSerialize()


        Dim d As New raltadex.Layout.DefaultLayout
        Dim l As New raltadex.Layout.LayoutCollection(raltadex.Layout.LayoutCollection.LayoutType._2_2)
        ' The four 45x45 layers form a two-by-two grid with origins at 1 and 50 on each axis, so
        ' each cell ends at 46 and leaves a 4-unit gap before the next.
        Dim l1 As New raltadex.Layout.Layer("Audio/Video", New Rectangle(1, 1, 45, 45), 0, "")
        Dim l2 As New raltadex.Layout.Layer("ContentTopRight", New Rectangle(50, 1, 45, 45), 0, "")
        Dim l3 As New raltadex.Layout.Layer("ContentBottomLeft", New Rectangle(1, 50, 45, 45), 0, "")
        Dim l4 As New raltadex.Layout.Layer("ContentBottomRight", New Rectangle(50, 50, 45, 45), 0, "")
        l.AddLayer(l1)
        l.AddLayer(l2)
        l.AddLayer(l3)
        l.AddLayer(l4)

        d.AddLayout(l)

        ' FileMode.Create overwrites any file already at this fixed path, and BinaryFormatter
        ' needs every object reachable from the DefaultLayout to be serializable.
        Dim stream As New IO.FileStream("d:\800x600Layout.bin", IO.FileMode.Create)
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        formatter.Serialize(stream, d)
        stream.Flush()
        stream.Close()

    End Sub
End Module
