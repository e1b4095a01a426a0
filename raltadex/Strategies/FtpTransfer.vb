' Publishes a generated project over FTP, one session at a time held in mFTP, which every helper
' uses as its current connection. The web session logs in and walks to the configured remote
' folder. It rejects an existing project folder, creates the folder tree, uploads the files and
' the RAM file, and closes. A second session then uploads the output video to the broadcast server
' or to the web server's video folder. SetErrorMessage turns error codes into messages read from
' the application settings.
Imports System.IO
Imports System.Configuration
Imports raltadex.Application
Imports raltadex.Exceptions
Imports raltadex.FTPConnection


Namespace Strategies


Public Class FtpTransfer

	''' <summary>
	''' FTP Session use for transfer files to server
	''' </summary>
	''' <remarks></remarks>

	Private WithEvents mFTP As FTPConnection.FTP

#Region "Public Methods"

    ''' <summary>
    ''' dirName is the local output folder. Its top-level files and one level of subfolders are
    ''' copied under a remote folder named after the project. An FTPError thrown outside the
    ''' per-file handlers skips the remaining steps, closes the open session and is reported, and
    ''' the progress display is still hidden afterwards.
    ''' </summary>
    Public Sub Transfer(ByVal dirName As String)

		Try
			Dim appConfig As AppSettingsReader = New AppSettingsReader()
            ApplicationProxy.GetInstance().ProgressTitle = CType(appConfig.GetValue("FTPTransfer.Text", GetType(System.String)), String)
            ApplicationProxy.GetInstance().ProgressMessage = CType(appConfig.GetValue("FTPWebFiles.Text", GetType(System.String)), String)
            ApplicationProxy.GetInstance().ProgressRatio = 0.5
            mFTP = New FTP(ApplicationProxy.GetInstance().WebServerHost, ApplicationProxy.GetInstance().WebServerPort)
            LoginWeb()
            MoveToBaseDir(ApplicationProxy.GetInstance().WebServerRemoteDirectory)
            ' Called after moving into the remote base folder, so the existence check applies to
            ' the project folder there.
            CheckParams()
            ' Leaves mFTP inside the new project folder, which is where CopyWebFiles and
            ' CopyRamFile expect to start.
            MakeWebDir(dirName)
            ApplicationProxy.GetInstance().ProgressRatio = 0.2
            CopyWebFiles(dirName)
            CopyRamFile()
            mFTP.Close()
            ApplicationProxy.GetInstance().ProgressMessage = CType(appConfig.GetValue("FTPVideoFile.Text", GetType(System.String)), String)
            ApplicationProxy.GetInstance().ProgressRatio = 0.5
            ' The video goes to the broadcast server when broadcasting is on; otherwise a new
            ' session delivers it to the project's video folder on the web server.
            If (ApplicationProxy.GetInstance().BroadcastEnabled) Then
                mFTP = New FTP(ApplicationProxy.GetInstance().BroadcastHost, ApplicationProxy.GetInstance().BroadcastPort)
                LoginBroadcast()
                MoveToBaseDir(ApplicationProxy.GetInstance().BroadcastRemoteDirectory)
                CheckParams()
                MakeBroadcastDir()
                CopyBroadcastVideoFile()
                mFTP.Close()
            Else
                mFTP = New FTP(ApplicationProxy.GetInstance().WebServerHost, ApplicationProxy.GetInstance().WebServerPort)
                LoginWeb()
                MoveToBaseDir(ApplicationProxy.GetInstance().WebServerRemoteDirectory)
                ' No CheckParams here: the first session just created the project folder, so the
                ' check would throw DirectoryExists.
                CopyWebVideoFile()
                mFTP.Close()

            End If
        Catch e As FTPError
            SetErrorMessage(e.ErrorCode)
            CloseAfterError()
        End Try

        ' Runs on success and after a caught FTPError; any other exception type skips it.
        ApplicationProxy.GetInstance().ProgressRatio = 1.0
        ApplicationProxy.GetInstance().ProgressHide()

	End Sub

    ''' <summary>
    ''' Throws DirectoryExists when a folder named after the project is already in the current
    ''' remote folder, so Transfer stops before creating or uploading anything.
    ''' </summary>
    Private Sub CheckParams()

        If mFTP.FolderExists(ApplicationProxy.GetInstance().ProjectName) = True Then
            Throw New FTPError(FTPConnection.FTP.EC.DirectoryExists)
        End If
    End Sub

    ''' <summary>
    ''' Runs the same login, folder walk and project-folder check as Transfer without uploading
    ''' anything; an FTPError closes the session and is rethrown unchanged.
    ''' </summary>
    Public Sub CheckWebParameters()
        mFTP = New FTP(ApplicationProxy.GetInstance().WebServerHost, ApplicationProxy.GetInstance().WebServerPort)
        Try
            LoginWeb()
            MoveToBaseDir(ApplicationProxy.GetInstance().WebServerRemoteDirectory)
            CheckParams()
        Catch e As FTPError
            CloseAfterError()
            Throw
        End Try
        mFTP.Close()
    End Sub

    Public Sub CheckBroadcastParameters()
        mFTP = New FTP(ApplicationProxy.GetInstance().BroadcastHost, ApplicationProxy.GetInstance().BroadcastPort)
        Try
            LoginBroadcast()
            MoveToBaseDir(ApplicationProxy.GetInstance().BroadcastRemoteDirectory)
            CheckParams()
        Catch e As FTPError
            CloseAfterError()
            Throw
        End Try
        mFTP.Close()
    End Sub

    ''' <summary>
    ''' Closes the session that an FTP error left open. A failure to close is not reported, so the
    ''' error that came first is the one shown.
    ''' </summary>
    Private Sub CloseAfterError()
        Try
            If Not mFTP Is Nothing Then mFTP.Close()
        Catch e As FTPError
        End Try
    End Sub

    Private Sub LoginWeb()
        Dim id As String = ApplicationProxy.GetInstance().WebServerLogin
        Dim pwd As String = ApplicationProxy.GetInstance().WebServerPassword
        mFTP.IdVerify(id, pwd)
    End Sub

    Private Sub LoginBroadcast()
        Dim id As String = ApplicationProxy.GetInstance().BroadcastLogin
        Dim pwd As String = ApplicationProxy.GetInstance().BroadcastPassword
        mFTP.IdVerify(id, pwd)
    End Sub

	Public Shared Function GetCorrectHost(ByVal h As String) As String

		Dim host As String = h

		Try
			If (host.IndexOf("://") > 0) Then
				host = host.Substring(host.IndexOf("://") + 3)
			End If

			' With an empty host both sides are -1, so Substring(0, -1) throws and the catch
			' returns an empty string; a null host ends there too.
			If (host.LastIndexOf("/") = host.Length - 1) Then
				host = host.Substring(0, host.Length - 1)
			End If

			Return host

		Catch e As Exception
			Return ""
		End Try
	End Function

#End Region

#Region "Private Functions and Subs"

    ''' <summary>
    ''' Creates the project folder and enters it, then mirrors each local subfolder and that
    ''' subfolder's own subfolders; deeper levels are not created. mFTP ends inside the project
    ''' folder.
    ''' </summary>
    Private Sub MakeWebDir(ByVal dirName As String)
        Dim info As DirectoryInfo = New DirectoryInfo(dirName)
        Dim baseDir As String = ApplicationProxy.GetInstance().ProjectName
        mFTP.FolderOp(baseDir, True)
        mFTP.MoveTo(baseDir)

        ' Make dirs for web server
        Dim folder As DirectoryInfo
        For Each folder In info.GetDirectories()
            mFTP.FolderOp(folder.Name, True)
            Dim subDirs As IEnumerator = folder.GetDirectories().GetEnumerator()
            If subDirs.MoveNext() Then
                mFTP.MoveTo(folder.Name)
                Do
                    mFTP.FolderOp(CType(subDirs.Current, DirectoryInfo).Name, True)
                Loop While subDirs.MoveNext()
                mFTP.MoveToParent()
            End If
        Next
    End Sub

    Private Sub MakeBroadcastDir()
        Dim baseDir As String = ApplicationProxy.GetInstance().ProjectName
        mFTP.FolderOp(baseDir, True)
        mFTP.MoveTo(baseDir)
    End Sub

    ''' <summary>
    ''' Uploads the top-level files, then the files of each subfolder except video, which receives
    ''' the video and RAM files separately. A failed upload or folder change is reported, and the
    ''' next item is tried.
    ''' </summary>
    Private Sub CopyWebFiles(ByVal dirName As String)
        Dim info As DirectoryInfo = New DirectoryInfo(dirName)

        ' transfer files for web server
        Dim file As FileInfo
        For Each file In info.GetFiles()
            Try
                mFTP.FtpPutFile(file.FullName, file.Name, file.Length)
            Catch e As FTPError
                SetErrorMessage(e.ErrorCode)
            End Try
        Next

        Dim folder As DirectoryInfo
        For Each folder In info.GetDirectories()
            Dim subFiles As FileInfo() = folder.GetFiles()
            Dim subFile As FileInfo
            If (folder.Name <> "video") Then
                Try
                    mFTP.MoveTo(folder.Name)
                    For Each subFile In subFiles
                        Try
                            mFTP.FtpPutFile(subFile.FullName, subFile.Name, subFile.Length)
                        Catch e As FTPError
                            SetErrorMessage(e.ErrorCode)
                        End Try
                    Next
                    mFTP.MoveToParent()
                Catch e As FTPError
                    SetErrorMessage(e.ErrorCode)
                End Try
            End If
        Next
    End Sub

    Private Sub CopyBroadcastVideoFile()
        Dim infoVideo As FileInfo = New FileInfo(ApplicationProxy.GetInstance().OutputVideoFile)

        Try
            mFTP.FtpPutFile(infoVideo.FullName, infoVideo.Name, infoVideo.Length)
        Catch e As FTPError
            SetErrorMessage(e.ErrorCode)
        End Try
    End Sub

    ''' <summary>
    ''' The session starts at the base folder, so it walks into ProjectName then video before the
    ''' upload; any FTPError is reported, not thrown.
    ''' </summary>
    Private Sub CopyWebVideoFile()
        Dim infoVideo As FileInfo = New FileInfo(ApplicationProxy.GetInstance().OutputVideoFile)

        Try
            mFTP.MoveTo(ApplicationProxy.GetInstance().ProjectName)
            mFTP.MoveTo("video")
            mFTP.FtpPutFile(infoVideo.FullName, infoVideo.Name, infoVideo.Length)
        Catch e As FTPError
            SetErrorMessage(e.ErrorCode)
        End Try
    End Sub

    Private Sub CopyRamFile()
        Dim infoVideo As FileInfo = New FileInfo(ApplicationProxy.GetInstance().OutputVideoFile)

        Try
            mFTP.MoveTo("video")
            ' Sends the file named by RamFileCompositor.GetRamFilename for the video's local path,
            ' under the name it gives for the video file name, passing the video file's length as
            ' the size.
            mFTP.FtpPutFile(RamFileCompositor.GetRamFilename(infoVideo.FullName), RamFileCompositor.GetRamFilename(infoVideo.Name), infoVideo.Length)
        Catch e As FTPError
            SetErrorMessage(e.ErrorCode)
        End Try
    End Sub

    ''' <summary>
    ''' Enters each segment of remoteDir in turn, splitting on backslash or slash and skipping empty
    ''' segments: /www//site/ leads to MoveTo("www") then MoveTo("site"). An empty remoteDir leaves
    ''' the session where login put it.
    ''' </summary>
    Private Sub MoveToBaseDir(ByVal remoteDir As String)

        If (remoteDir <> "") Then
            Dim separators(2) As Char
            separators(0) = "\"c
            separators(1) = "/"c
            Dim parts() As String = remoteDir.Split(separators)
            For Each p As String In parts
                If (p <> "") Then mFTP.MoveTo(p)
            Next
		End If
	End Sub

	''' <summary>
	''' Maps an FTP error code to a message from the application settings and hands it to
	''' ApplicationProxy.SetError; codes without their own case get the FTPUnknown text.
	''' </summary>
	Public Shared Sub SetErrorMessage(ByVal errCode As FTPConnection.FTP.EC)

		Dim message As String = ""
		Dim appConfig As AppSettingsReader = New AppSettingsReader()

		Select Case errCode
			Case FTPConnection.FTP.EC.DNSError
				message = CType(appConfig.GetValue("FTPConnexion.Text", GetType(System.String)), String)
			Case 63
				message = CType(appConfig.GetValue("FTPError.Text", GetType(System.String)), String)
			Case FTPConnection.FTP.EC.DirectoryExists
				message = CType(appConfig.GetValue("FTPDirExists.Text", GetType(System.String)), String)
			Case FTPConnection.FTP.EC.ConnectionClosingFailed
				' An empty message skips SetError below, so a failed connection close is never
				' shown to the user.
				message = ""
            Case FTPConnection.FTP.EC.ServerRejectedPass
                message = CType(appConfig.GetValue("FTPAuthentification.Text", GetType(System.String)), String)
            Case Else
                message = CType(appConfig.GetValue("FTPUnknown.Text", GetType(System.String)), String)
        End Select

        If (message <> "") Then
            ApplicationProxy.GetInstance().SetError(message)
        End If

    End Sub

#End Region

End Class

End Namespace
