''' <summary>
''' Arguments of a StartUpEventArgsHandler event; the start-up carries no data of its own.
''' </summary>
Public Class StartUpEventArgs
    Inherits EventArgs
End Class
