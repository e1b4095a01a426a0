Imports System.Net.Sockets
Imports System.Text
Imports System.Net
Imports System.IO
Namespace FTPConnection
Public Class FTP


'Event for Error occured or invalid entry.
Public Event ErrorOccured(ByVal ErrorCode As Integer, ByVal ErrMessage As String)
'Event for Server reply.
Public Event ServerReplied(ByVal ServerReply As String)
'Event for Server has been called.
Public Event ServerCalled(ByVal CallMsg As String)
'Event for Client is Transferring data and showing progress.
Public Event Transferring(ByVal intTransferred As Integer, ByVal intTotalFile As Integer)

Public Delegate Sub DnsCallback(ByVal ar As IAsyncResult)


'----------------------------------------------------------------------
#Region "Enums"

'Error Codes.
Public Enum EC
      NoError
      BuildConnectionFailed
      ConnectionClosingFailed
      DirListFailed
      ProttectedChannelFailed
      DownloadFailed
      UploadFailed
      FTPCommandFailed
      FTPGetFileFailed
      FTPPutFileFailed

      InvalidEntry = 30
      ServerImproper
      ServerRejectedUser
      ServerRejectedPass
      ServerDeniedDirList
      InvalidFileLength
      DownUpLoadFailure
      DNSError
      CWDFailure
      CDUPFailure
      RenameFailure
      DeleteFailure
      FolderOpFailure
      RMDFailure
      DirectoryExists

      UnknownError = 9999

End Enum

#End Region
'----------------------------------------------------------------------
'Bytes send or Bytes to read
Private mTCPClient As New TcpClient
Private mNetStream As NetworkStream
Private mBytes() As Byte
Private intBytesRec As Long
'data connection.
Private mDataStream As NetworkStream
Private mTCPData As New TcpClient
'Local storage
Private mServerAddr As IPAddress
Private mFTPPort As Integer = 21
Private mConnected As Boolean = False
Private mFTPResponse As String

#Region "Public Properties"
'Gets ftp server ip adress
Public ReadOnly Property ServerAddress() As IPAddress
   Get
      Return mServerAddr
   End Get
End Property
'Gets ftp server port ex "21".
Public ReadOnly Property FTPPort() As Integer
   Get
      Return mFTPPort
   End Get
End Property
'Gets connection status connected or not reterns true/false.
Public ReadOnly Property Connected() As Boolean
   Get
      Return mConnected
   End Get
End Property
'Gets the collected server response and clears it.
Public ReadOnly Property FTPResponse() As String
  Get
      ' Reading this property empties the buffer, so a second read returns "" until more replies
      ' arrive.
      FTPResponse = mFTPResponse
      mFTPResponse = ""
   End Get
End Property
#End Region

Public Sub New(ByVal ServerAddr As IPAddress, ByVal FtpPort As Integer)

   'This is to build connection to FTP server.
   BuildConnection(ServerAddr, FtpPort)
End Sub

Public Sub New(ByVal ServerAddr As String, ByVal FtpPort As Integer)

   Try
      'dns resolve
      BuildConnection(Dns.Resolve(ServerAddr).AddressList(0), FtpPort)
   Catch e As Exception
      'DNS error 
      Dispose()
      ' Every failure inside BuildConnection is reported here as DNSError, including a bad port or
      ' a refused connection.
      Throw New Exceptions.FTPError(EC.DNSError)
   End Try

End Sub

Protected Sub Dispose()
   If Not (mConnected) Then Close()
End Sub

#Region "Create Connection"
'This function is private so, it can't be access outside of this class
Private Sub BuildConnection(ByVal ServerAddr As IPAddress, ByVal FtpPort As Integer)

   ' Valid ports are 1 to 65535. The check runs before any field is set.
   If (FtpPort <= 0) Or (FtpPort > 65535) Then
      'if invalid ftp server port
      Throw New Exceptions.FTPError(EC.InvalidEntry)
   End If

   'save server addre.
   mServerAddr = ServerAddr
    mFTPPort = FtpPort

   ' Any failure in this block, including ServerImproper, reaches the caller as
   ' BuildConnectionFailed.
   Try
      'Connets ftpclient to server.
      mTCPClient.Connect(ServerAddr, FtpPort)
      'makes new network stream obj to ockets for send/receiving.
      mNetStream = mTCPClient.GetStream
      'Checks response from server.
      Dim strResponse As String = GetResponse()
      'if first 3 characters are not 220, the server is not ready
      If strResponse.Substring(0, 3) <> "220" Then
         'if we are connected to ftp server 
         If strResponse.Substring(0, 3) = "220" Then
            GetResponse()
         Else
            'else raise an exception for improper ftp server.
            Throw New Exceptions.FTPError(EC.ServerImproper)
         End If
      End If
      'mark ftp is connected to ftp server.
      mConnected = True


   Catch e As Exception
      Throw New Exceptions.FTPError(EC.BuildConnectionFailed)

   End Try

End Sub

Public Sub Close()

   'Disposes ftpclient.
   If mConnected Then
      mBytes = Nothing
      Try
         'closes ftpclient and send command to server to logout
         mBytes = Encoding.ASCII.GetBytes("QUIT" & vbCrLf)
         ' QUIT is sent and its reply read before the socket is closed. Either way the object is
         ' then marked disconnected.
         mNetStream.Write(mBytes, 0, mBytes.Length)
         GetResponse()
         mTCPClient.Close()
         mConnected = False

      Catch e As Exception
         mConnected = False
         Throw New Exceptions.FTPError(EC.ConnectionClosingFailed)
      End Try
   End If

End Sub

#End Region

#Region "Get Directory Listing"
Private Function GetResponse() As String
   Dim strData As String

   'reads data from ftpclient for response 
   Do
      ' A VB array bound is the upper index, so this buffer holds ReceiveBufferSize + 1 bytes.
      ' Only ReceiveBufferSize of them are filled.
      mBytes = New Byte(mTCPClient.ReceiveBufferSize) {}
      ' The first Read blocks until the server sends something. Later passes run only while bytes
      ' are already buffered, so the result is whatever has arrived by then, possibly several
      ' reply lines.
      intBytesRec = mNetStream.Read(mBytes, 0, mTCPClient.ReceiveBufferSize)
      'and gets ascii code of bytes received.
      strData &= Encoding.ASCII.GetString(mBytes, 0, intBytesRec)
   Loop While mNetStream.DataAvailable

   'if bytes received, trigiger server replied event.
   If (strData.Length > 0) Then
      RaiseEvent ServerReplied(strData)
   End If

   'store reply in mftpresponse
   mFTPResponse &= strData
   GetResponse = strData

End Function

#End Region

#Region "ID Verification"
Public Sub IdVerify(ByVal strID As String, ByVal strPW As String)

   Dim strTemp As String

   If mConnected Then

      'if no id given use anonymous as name
      If strID.Length = 0 Then strID = "anonymous"
      ' Values with CR or LF are rejected so they can't end the command early and start another
      ' one.
      CheckArgument(strID)
      CheckArgument(strPW)
      'add user "strID " to variable.
      strTemp = "USER " & strID & vbCrLf
      'Triggers the ServerCalled event
      RaiseEvent ServerCalled(strTemp)

      'Sends the ID to the FTP server. ex. USER strId
      mBytes = Encoding.ASCII.GetBytes(strTemp)
      'writes data to ftp client stracks network stream.
      mNetStream.Write(mBytes, 0, mBytes.Length)
      'tries to connect to ftp server with username & get response
      strTemp = GetResponse()


      'if the string does NOT start with "331", shows error and exit
      If Not strTemp.Substring(0, 3) = "331" Then
         Throw New Exceptions.FTPError(EC.ServerRejectedUser)

      End If
      'add password "strpw" to varible.
      strTemp = "PASS " & strPW & vbCrLf
      'Triggers the ServerCalled event without the password
      RaiseEvent ServerCalled("PASS ****" & vbCrLf)

      'Sends the password to the FTP server ex.PASS strpw
      mBytes = Encoding.ASCII.GetBytes(strTemp)
      'writes data to ftp client stracks network stream.
      mNetStream.Write(mBytes, 0, mBytes.Length)
      'and gets response
      strTemp = GetResponse()

      'if the string does NOT start with "230", shows error and exit
      If Not strTemp.Substring(0, 3) = "230" Then
         Throw New Exceptions.FTPError(EC.ServerRejectedPass)

      End If

      'waits some until there're somthing in stream.
      Dim i As Integer
      ' Polls up to 5 times at 200 ms, about 1 second in all, while pumping window messages, so
      ' any extra text after the 230 is read now and not taken as the reply to the next command.
      For i = 5 To 1 Step -1
         If Not mNetStream.DataAvailable Then
            System.Threading.Thread.Sleep(200)
            System.Windows.Forms.Application.DoEvents()
         Else
            Exit For
         End If
      Next
      'if data available in netstream read it.
      If mNetStream.DataAvailable Then GetResponse()
   End If

End Sub

#End Region

#Region "Some Getting File Methods I think"

''' <summary>
''' The default ".." sends "LIST -aL", not a listing of the parent folder. An empty string sends a
''' bare LIST.
''' </summary>
Public Function DirList(Optional ByVal cDirectory As String = "..") As String

	If mConnected Then
      Dim intDataPort As Integer
      Dim mmsData As New MemoryStream
      Dim strTemp As String

      CheckArgument(cDirectory)

      Try

         'First, the client asks the server for a passive data port. It then sends
         'a LIST command to the server along with the directory
         'name, if the default directory is not used.

         'get new port no for data transfer.
         intDataPort = cmdPasv2Port()

         ' Request the directory listing.
         If cDirectory = ".." Then
            strTemp = "LIST -aL" & vbCrLf
         Else
            strTemp = "LIST " & cDirectory & vbCrLf
         End If

         'Triggers the ServerCalled event
         RaiseEvent ServerCalled(strTemp)
         mBytes = Encoding.ASCII.GetBytes(strTemp)
         mNetStream.Write(mBytes, 0, mBytes.Length)
         'Get response.
         strTemp = GetResponse()

         'Our GetInfo function will read only if data is
         'there waiting to be processed. So, just call the
         'function directly.

         mmsData = GetInfo(intDataPort)
         'depends on server if "150" for dirlisting start message
         If Not strTemp.Substring(0, 3) = "150" Then
            Throw New Exceptions.FTPError(EC.ServerDeniedDirList)
         End If

         'wait till we have data
         Dim i As Integer
         For i = 5 To 1 Step -1
            If Not mNetStream.DataAvailable Then
               System.Threading.Thread.Sleep(200)
               System.Windows.Forms.Application.DoEvents()
            Else
               Exit For
            End If
         Next
         If mNetStream.DataAvailable Then GetResponse()
         ' The listing is decoded as ASCII.
         DirList = Encoding.ASCII.GetString(mmsData.ToArray(), 0, mmsData.Length)

      Catch e As Exception
         Throw New Exceptions.FTPError(EC.DirListFailed)

      End Try
   End If
End Function

''' <summary>
''' Sends PASV, takes the last two numbers of the reply as the port and opens the data connection.
''' The address in the reply is not used; the connection always goes to the control server's
''' address.
''' </summary>
Public Function cmdPasv2Port() As Integer


   If mConnected Then
      mBytes = Nothing

      Dim intLC As Integer			'Last comma position
      Dim intRP As Integer			'Right parenthesis position
      Dim strResponse As String

      'Activate Passive Mode.
      cmdPasv2Port = 0

      'First, we'll get the data port to which we'll attach later.

      'Request passive mode.
      strResponse = "PASV" & vbCrLf
      'Triggers the ServerCalled event
      RaiseEvent ServerCalled(strResponse)
      mBytes = Encoding.ASCII.GetBytes(strResponse)

      Try

         mNetStream.Write(mBytes, 0, mBytes.Length)
         strResponse = GetResponse()
         'if the reply is not "227" yet, read again.
         If Not strResponse.Substring(0, 3) = "227" Then
            ' If the first read is not the 227 reply, one more read is made. The parse below works
            ' on the whole accumulated buffer either way.
            GetResponse()
         End If

        'Assign the response to our temp string.
         strResponse = mFTPResponse

         'Parse the Port.
         intLC = strResponse.LastIndexOf(",")
         intRP = strResponse.LastIndexOf(")")
         ' Example: "(192,168,1,2,19,137)" gives 137 here.
         cmdPasv2Port = CInt(strResponse.Substring(intLC + 1, intRP - intLC - 1))

         strResponse = strResponse.Substring(1, intLC - 1)
         intRP = intLC
         intLC = strResponse.LastIndexOf(",")

         ' Example: 19 * 256 + 137 = 5001.
         cmdPasv2Port += CInt(strResponse.Substring(intLC + 1, intRP - intLC - 2)) * 256

         'We have our data port. Now, we can attach to it.
         mTCPData = New TcpClient(mServerAddr.ToString, cmdPasv2Port)
         ' A 16 KB receive buffer is used for the data channel.
         mTCPData.ReceiveBufferSize = 16384
         mDataStream = mTCPData.GetStream()

      Catch e As Exception
         Throw New Exceptions.FTPError(EC.ProttectedChannelFailed)

      End Try

   End If

End Function

''' <summary>
''' BytesWillRec 0 reads until the server ends the data connection. A positive value reads until
''' that many bytes arrive or the connection ends. A negative value throws InvalidFileLength.
''' </summary>
Private Function OtherPortGet(ByVal intDataPort As Integer, Optional ByVal BytesWillRec As Long = 0) As MemoryStream

    '"OtherPortGet" reads the data intended for a port other than
    'the main connection port.

    Dim mmsData As New MemoryStream
    Dim intTotalRead As Long

    If BytesWillRec >= 0 Then
        Try

            mBytes = New Byte(mTCPData.ReceiveBufferSize) {}
            intBytesRec = mDataStream.Read(mBytes, 0, mTCPData.ReceiveBufferSize)
            mmsData.Write(mBytes, 0, intBytesRec)
 
            intTotalRead = intBytesRec
            ' Transferring takes Integer, so counts above Integer.MaxValue throw here and surface
            ' as DownloadFailed.
            RaiseEvent Transferring(intTotalRead, BytesWillRec)

            If BytesWillRec = 0 Then

            With mDataStream

               Do While intBytesRec > 0
                  mBytes = New Byte(mTCPData.ReceiveBufferSize) {}
                  intBytesRec = mDataStream.Read(mBytes, 0, mTCPData.ReceiveBufferSize)
                  mmsData.Write(mBytes, 0, intBytesRec)
                  intTotalRead += intBytesRec
                  RaiseEvent Transferring(intTotalRead, BytesWillRec)

                  Beep()
                  System.Windows.Forms.Application.DoEvents()
               Loop
            End With

         Else

            Do While intTotalRead < BytesWillRec

               mBytes = New Byte(mTCPData.ReceiveBufferSize) {}
               intBytesRec = mDataStream.Read(mBytes, 0, mTCPData.ReceiveBufferSize)
               If intBytesRec = 0 Then Exit Do
               mmsData.Write(mBytes, 0, intBytesRec)
               intTotalRead = intTotalRead + intBytesRec
               RaiseEvent Transferring(intTotalRead, BytesWillRec)

            Loop
         End If

         OtherPortGet = mmsData
         ' The data connection is closed after each transfer. The next transfer needs a new PASV.
         mTCPData.Close()

      Catch e As Exception
         Throw New Exceptions.FTPError(EC.DownloadFailed)
      End Try

   Else
      Throw New Exceptions.FTPError(EC.InvalidFileLength)
   End If
End Function
'------------------------------------------------------------------------------------
Private Function OtherPortPutWithProgress(ByVal intDataPort As Integer, ByVal strFN As String, Optional ByVal BytesWillRec As Long = 0) As MemoryStream

   'You will, of course, need to analyze for errors, check buffer
   'size to see if correct, check to see that file size is valid,
   'and so on. However, I'm trying to make this as simple as
   'possible.

   Dim mmsData As New MemoryStream
   Dim intTotalWrote As Long

   If BytesWillRec >= 0 Then
      Try

         mBytes = New Byte(FileSystem.FileLen(strFN)) {}
         Dim intFileLen As Integer = FileSystem.FileLen(strFN)
         Dim fs As FileStream = File.OpenRead(strFN)
         intBytesRec = fs.Read(mBytes, 0, FileSystem.FileLen(strFN))

            Dim lngWriteSize As Integer = 16384

            Do While intTotalWrote < mBytes.Length
                If mBytes.Length - intTotalWrote < 16384 Then lngWriteSize = mBytes.Length - intTotalWrote
                mmsData.Write(mBytes, intTotalWrote, lngWriteSize)
                mmsData.WriteTo(mDataStream)
                intTotalWrote += lngWriteSize
                RaiseEvent Transferring(intTotalWrote, intFileLen)
            Loop


            mDataStream.Close()
            OtherPortPutWithProgress = mmsData
            mTCPData.Close()

        Catch e As Exception
            Throw New Exceptions.FTPError(EC.UploadFailed)
        End Try

    Else
        Throw New Exceptions.FTPError(EC.InvalidFileLength)
    End If

End Function


Private Function OtherPortPut(ByVal intDataPort As Integer, ByVal strFN As String, Optional ByVal BytesWillRec As Long = 0) As MemoryStream

   'You will, of course, need to analyze for errors, check buffer
   'size to see if correct, check to see that file size is valid,
   'and so on. However, I'm trying to make this as simple as
   'possible.

   Dim mmsData As New MemoryStream

   If BytesWillRec >= 0 Then
      Try

         ' With the upper-index bound, a 10-byte file gives an 11-byte array. The last byte stays
         ' 0 and is not sent.
         mBytes = New Byte(FileSystem.FileLen(strFN)) {}
         Dim fs As FileStream = File.OpenRead(strFN)
         intBytesRec = fs.Read(mBytes, 0, FileSystem.FileLen(strFN))
         fs.Close()
         mmsData.Write(mBytes, 0, mBytes.Length - 1) ' Minus 1 cause last byte is 0
         mmsData.WriteTo(mDataStream)
         ' Closing the data stream marks the end of the upload for the server, which then sends
         ' its completion reply.
         mDataStream.Close()
         OtherPortPut = mmsData
         mTCPData.Close()

      Catch e As Exception
         Throw New Exceptions.FTPError(EC.UploadFailed)
      End Try

   Else
      Throw New Exceptions.FTPError(EC.InvalidFileLength)
   End If
End Function

'A command argument must not contain line breaks, as they end a command.
Private Shared Sub CheckArgument(ByVal strArg As String)
   ' Nothing passes this check. Only CR and LF are rejected.
   If strArg IsNot Nothing AndAlso strArg.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf}) <> -1 Then
      Throw New Exceptions.FTPError(EC.InvalidEntry)
   End If
End Sub

''' <summary>
''' CRLF is appended here. When not connected, the function returns Nothing.
''' </summary>
Public Function FtpCommand(ByVal strCommand As String) As String
   'You use this Function to send commands to the FTP Server. Any
   'response from the server will be returned in this function. This
   'method can send and retrieve data from the server.

   If mConnected Then
      CheckArgument(strCommand)
      Try
         mBytes = Nothing

         RaiseEvent ServerCalled(strCommand & vbCrLf)
         mBytes = Encoding.ASCII.GetBytes(strCommand & vbCrLf)
         mNetStream.Write(mBytes, 0, mBytes.Length)
         FtpCommand = GetResponse()

      Catch e As Exception
         Throw New Exceptions.FTPError(EC.FTPCommandFailed)
      End Try
   End If
End Function

Public Function FtpGetFile(ByVal strFile As String, ByVal strDest As String, ByVal intSize As Long) As MemoryStream

    'this function Gets a file from the FTP server.
    Dim intDataPort As Integer
    Dim strResponse As String
    Dim mmsData As New MemoryStream


    If mConnected Then

        Try

            'There are two transfer modes, Binary and Text
            ' For this sample, we'll just be looking at Binary.
            FtpCommand("TYPE I")


            'Get the port for the data channel.
            intDataPort = cmdPasv2Port()

            'Issue the RETR <FileName> command.
            ' A refusal (no 1xx reply) ends the download here; no data and no further reply follow.
            If Not FtpCommand("RETR " & strFile).Substring(0, 1) = "1" Then Throw New Exceptions.FTPError(EC.DownUpLoadFailure)
            'we'll read all the data currently in the DataStream.
            'and return the Data as a Memory stream.
            mmsData = OtherPortGet(intDataPort, intSize)

            FtpGetFile = mmsData
            strResponse = Me.GetResponse()
            ' Needs "226 " with a space. A reply beginning "226-" fails this check.
            If Not strResponse.Substring(0, 4) = "226 " Then Throw New Exceptions.FTPError(EC.DownUpLoadFailure)

        Catch e As Exception
            Throw New Exceptions.FTPError(EC.FTPGetFileFailed)

        End Try
    End If
End Function

'------------------------------------------------------------------------------------
Public Function FtpPutFile(ByVal strFile As String, ByVal strDest As String, ByVal intSize As Long) As MemoryStream

    'this function puts a file to the FTP server

    Dim intDataPort As Integer
    Dim strResponse As String
    Dim mmsData As New MemoryStream
    Dim intLP As Short
    Dim intRP As Short

    If mConnected Then
        Try
            ' Binary mode is set before PASV and STOR, in the same order as FtpGetFile.
            strResponse = FtpCommand("TYPE I")

            intDataPort = cmdPasv2Port()

            strResponse = FtpCommand("STOR " & strDest)
            ' A refusal (no 1xx reply) ends the upload here; no data is sent.
            If Not strResponse.Substring(0, 1) = "1" Then Throw New Exceptions.FTPError(EC.DownUpLoadFailure)

            intRP = mFTPResponse.LastIndexOf(")", mFTPResponse.Length - 1)
            intLP = mFTPResponse.LastIndexOf("(", intRP)
            intRP = mFTPResponse.IndexOf(" ", intLP)
            strResponse = mFTPResponse.Substring(intLP + 1, intRP - intLP - 1)


            mmsData = OtherPortPut(intDataPort, strFile, intSize)

            FtpPutFile = mmsData
            strResponse = GetResponse()
            ' Only the first three characters are checked here, unlike the four-character check in
            ' FtpGetFile.
            If Not strResponse.Substring(0, 3) = "226" Then Throw New Exceptions.FTPError(EC.DownUpLoadFailure)
        Catch e As Exception
            Throw New Exceptions.FTPError(EC.FTPPutFileFailed)
        End Try
    End If
End Function

    '------------------------------------------------------------------------------------
    Public Function FileDet(ByVal strFN As String) As String
        'This function basicly just list file in passived mode

        Dim intDataPort As Integer
        Dim strResponse As String
        Dim mmsData As New MemoryStream

        If mConnected Then

            ' Rejects CR or LF in the name before it is placed in the LIST command.
            CheckArgument(strFN)

            Try

                'Get the port for the data channel.
                intDataPort = cmdPasv2Port()


                'We'll do a directory listing.
                strResponse = "LIST " & strFN & vbCrLf
                RaiseEvent ServerCalled(strResponse)

                mBytes = Encoding.ASCII.GetBytes(strResponse)

                mNetStream.Write(mBytes, 0, mBytes.Length)

                'we'll read all the data currently in the DataStream.
                'and return the Data as a Memory stream.
                mmsData = Me.GetInfo(intDataPort)
                FileDet = Encoding.ASCII.GetString(mmsData.ToArray(), 0, mmsData.Length)

                'Receive prelim info about next data port
                strResponse = GetResponse()
                ' As in DirList, the data is read before the 150 reply is checked.
                If Not strResponse.Substring(0, 3) = "150" Then Throw New Exceptions.FTPError(EC.ServerDeniedDirList)

            Catch e As Exception
                Throw New Exceptions.FTPError(EC.DirListFailed)
            End Try
        End If
    End Function

    '------------------------------------------------------------------------------------
    Private Function GetInfo(ByVal intDataPort As Integer, _
                    Optional ByVal BytesWillRec As Long = 0) As MemoryStream

        'You will, of course, need to analyze for errors, check buffer
        'size to see if correct, check to see that file size is valid,
        'and so on. However, I'm trying to make this as simple as
        'possible.

        Dim mmsData As New MemoryStream
        Dim intTotalRead As Long

        If BytesWillRec >= 0 Then
            Try

                mBytes = New Byte(mTCPData.ReceiveBufferSize) {}
                intBytesRec = mDataStream.Read(mBytes, 0, mTCPData.ReceiveBufferSize)
                mmsData.Write(mBytes, 0, intBytesRec)
                intTotalRead = intBytesRec

                ' For a Long, Nothing is 0, so this is the same read-until-closed branch as in
                ' OtherPortGet, without progress events.
                If BytesWillRec = Nothing Then

                    With mDataStream

                        Do While intBytesRec > 0

                            mBytes = New Byte(mTCPData.ReceiveBufferSize) {}
                            intBytesRec = mDataStream.Read(mBytes, 0, mTCPData.ReceiveBufferSize)
                            mmsData.Write(mBytes, 0, intBytesRec)
                            intTotalRead += intBytesRec

                            Beep()
                            System.Windows.Forms.Application.DoEvents()
                        Loop
                    End With

                Else
                    Do While intTotalRead < BytesWillRec

                        mBytes = New Byte(mTCPData.ReceiveBufferSize) {}
                        intBytesRec = mDataStream.Read(mBytes, 0, mTCPData.ReceiveBufferSize)
                        mmsData.Write(mBytes, 0, intBytesRec)
                        intTotalRead += intBytesRec
                    Loop
                End If

                GetInfo = mmsData
                mTCPData.Close()

            Catch e As Exception
                Throw New Exceptions.FTPError(EC.DownloadFailed)
            End Try
        Else
            Throw New Exceptions.FTPError(EC.InvalidFileLength)
        End If
    End Function
#End Region
#Region "Folder Op Methods"
    'Folder Op Methods
    '------------------------------------------------------------------------------------
    Public Sub FolderOp(ByVal cName As String, _
        Optional ByVal bCreate As Boolean = True)

        Dim isOK As Boolean

        If (bCreate) Then
            ' Success means "257" or "250" appears anywhere in the reply, not only at its start.
            isOK = FtpCommand("MKD " & cName).IndexOf("257") <> -1
        Else
            isOK = FtpCommand("RMD " & cName).IndexOf("250") <> -1
        End If

        If Not isOK Then Throw New Exceptions.FTPError(EC.FolderOpFailure)
    End Sub

    Public Function FolderExists(ByVal cName As String) As Boolean
        Dim strList As String
        strList = DirList("")
        ' A listing line ends with its entry's name after a space, so only an entry of that very
        ' name counts. Without a match the function returns False.
        If strList.Replace(vbCr, "").IndexOf(" " & cName & vbLf) <> -1 Then Return True

    End Function

    Public Function RemoveFolder(ByVal cName As String) As Object
        Dim isOK As Boolean

        ' The return value is always Nothing. Failure is reported only by the exception.
        isOK = FtpCommand("RMD ./" & cName).IndexOf("250") <> -1

        If Not isOK Then Throw New Exceptions.FTPError(EC.RMDFailure)
    End Function

    'enters folder
    Public Sub MoveTo(ByVal cName As String)
        Dim isOK As Boolean

        ' Request a change of directory.
        isOK = FtpCommand("CWD " & cName).IndexOf("250") <> -1

        If Not isOK Then Throw New Exceptions.FTPError(EC.CWDFailure)
    End Sub

    'leaves folder
    Public Sub MoveToParent()
        Dim isOK As Boolean

        ' Uses CWD .. rather than CDUP. A failure is reported as CDUPFailure.
        isOK = FtpCommand("CWD ..").IndexOf("250") <> -1

        If Not isOK Then Throw New Exceptions.FTPError(EC.CDUPFailure)
    End Sub


    '------------------------------------------------------------------------------------
    Public Sub RenameFile(ByVal cOldName As String, ByVal cNewName As String)
        Dim isOK As Boolean

        isOK = FtpCommand("RNFR " & cOldName).IndexOf("350") <> -1
        ' And does not short-circuit, so RNTO is sent even when RNFR got no 350. Both replies must
        ' match for success.
        isOK = isOK And FtpCommand("RNTO " & cNewName).IndexOf("250") <> -1

        If Not isOK Then Throw New Exceptions.FTPError(EC.RenameFailure)
    End Sub

    '------------------------------------------------------------------------------------
    Public Function DeleteFile(ByVal cFileName As String) As Boolean
        Dim isOK As Boolean

        ' On success this returns False, the default. Failure comes only as an exception.
        isOK = FtpCommand("DELE " & cFileName).IndexOf("250") <> -1

        If Not isOK Then
            Throw New Exceptions.FTPError(EC.DeleteFailure)
        End If

    End Function

    '------------------------------------------------------------------------------------
    Public Sub Noop()
        Dim strReply As String

        'Used for indicating that the connection is still active.

        While Not strReply = "200"
            ' Repeats until a reply starts with 200. There is no retry limit. When not connected,
            ' FtpCommand returns Nothing and Substring throws.
            strReply = FtpCommand("NOOP").Substring(0, 3)
        End While
    End Sub

#End Region
    
#Region "do nuting"
    '------------------------------------------------------------------------------------
    Public Sub New()
        'default constact
    End Sub
#End Region

End Class
End Namespace
