''' <summary>
''' Signature for handlers that receive a sender and StartUpEventArgs.
''' </summary>
Public Delegate Sub StartUpEventArgsHandler(ByVal sender As Object, ByVal event_args As StartUpEventArgs)
