''' <summary>
''' Test form that shows a BrowserVideo timeline on its own (Test.BrowserVideoUnitTestMain).
''' </summary>
Public Class BrowserVideoUnitTest
    Inherits System.Windows.Forms.Form

    Friend WithEvents BrowserVideo1 As raltadex.BrowserVideo.BrowserVideo

    Public Sub New()
        MyBase.New()
        BrowserVideo1 = New raltadex.BrowserVideo.BrowserVideo
        ClientSize = BrowserVideo1.Size
        Controls.Add(BrowserVideo1)
    End Sub

End Class
