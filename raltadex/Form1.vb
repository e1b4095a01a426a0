Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Separate from the form's own startup; builds the producer class without hosting it.
    ''' </summary>
    Sub Main()

        Dim test As HelixProducerLib.HelixProducer
        test = New HelixProducerLib.HelixProducerClass
    End Sub
End Class
