Public Class MyButton

    ''' <summary>
    ''' InitializeComponent sets transparent back and fore colors and the system flat style.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
