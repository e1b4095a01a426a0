' Declares the application's exception types. The first six are Friend, so only code in this
' assembly can refer to them by type, and each passes a message to ApplicationException. FTPError
' is public and carries an FTP error code instead of a message.
Namespace Exceptions
    Friend Class FileMissingException
        Inherits System.ApplicationException
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub
    End Class
    Friend Class NoSuchLayerException
        Inherits System.ApplicationException
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub
    End Class
    Friend Class NoSuchEventException
        Inherits System.ApplicationException
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub
    End Class
    Friend Class HTMLDataNotAvailableException
        Inherits System.ApplicationException
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub
    End Class
    Friend Class EventNameExistsException
        Inherits System.ApplicationException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
    Friend Class EventBeginExistsException
        Inherits System.ApplicationException
        ''' <summary>
        ''' Creates a generic exception telling that an event already exists at the given time. Must be used
        ''' by EventsCollection.AddEvent.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal beginTime As Double)
            ' Builds the message from the begin time as formatted by TimeConversion.formatTime, so
            ' callers pass the conflicting time rather than text.
            MyBase.New("An event already exists at or is to near from " & TimeConversion.formatTime(beginTime))
        End Sub

    End Class
    ''' <summary>
    ''' Exception class abstracting common FTP related errors (error codes).
    ''' FTPError has an attribute, "ErrorCode", that provides the 
    ''' specific error which occured.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class FTPError
        Inherits System.ApplicationException
        Private mErrorCode As raltadex.FTPConnection.FTP.EC
        ''' <summary>
        ''' No message is passed to the base, so Message holds ApplicationException's default text.
        ''' Callers read the cause from ErrorCode.
        ''' </summary>
        Public Sub New(ByVal errorCode As raltadex.FTPConnection.FTP.EC)
            mErrorCode = errorCode
        End Sub
        Public ReadOnly Property ErrorCode() As raltadex.FTPConnection.FTP.EC
            Get
                Return mErrorCode
            End Get
        End Property
    End Class
End Namespace
