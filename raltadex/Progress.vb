Partial Public Class Progress

    Public Event Cancel()

    Sub New()
         Call MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only raises Cancel; subscribers must stop the work.
    ''' </summary>
    Private Sub PersonalizedButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PersonalizedButton1.Click
        RaiseEvent Cancel()
    End Sub
End Class
