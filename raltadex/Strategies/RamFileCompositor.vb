Imports System.IO

Namespace Strategies
    Public Class RamFileCompositor
        Implements Strategies.Compositor

        ''' <summary>
        ''' Chooses the scheme that GetRaType puts in front: 0 gives file, 1 gives rtsp, 2 gives
        ''' http, and any other value gives file.
        ''' </summary>
        Public Enum LinkType As Integer
            LocalFile = 0
            RtspFile = 1
            WebFile = 2
        End Enum

        Protected mType As LinkType
        Protected mFile As String
        Protected mLocal As Boolean

        Public Sub New(ByVal realAudioFilename As String, ByVal local As Boolean)
            mFile = realAudioFilename
            mLocal = local
            ' Only local output assigns mType here; left unassigned it is 0, which is also
            ' LocalFile.
            If mLocal Then mType = LinkType.LocalFile
        End Sub

        Public Sub Compose() Implements Strategies.Compositor.Compose
            Dim ap As Application.ApplicationProxy = Application.ApplicationProxy.GetInstance

            Dim f As New FileInfo(mFile)
            Dim s As String

            If mLocal Then
                s = GetRaType(mType) & f.Name
            Else
                If ap.PublicationTarget = Application.Project.PublicationType.Online Then
                    If ap.BroadcastEnabled Then
                        ' The trailing slash is stripped first so that joining with "/" yields a
                        ' single slash, for example a URL ending in / followed by
                        ' /project/name.rm.
                        s = GetWithoutSlash(ap.BroadcastURL) & "/" & ap.ProjectName & "/" & f.Name
                    Else
                        s = GetWithoutSlash(ap.WebServerPresentationURL) & "/" & ap.ProjectName & "/video/" & f.Name
                    End If
                Else
                    s = GetRaType(mType) & f.Name
                End If

            End If

            ' Opened once the address is made, so a failure there leaves no file open. False
            ' overwrites any existing .ram file.
            Dim writer As StreamWriter = New StreamWriter(GetRamFilename(mFile), False)
            ' Write adds no newline, so the file holds exactly the address.
            writer.Write(s)
            writer.Close()

        End Sub

        Private Function GetRaType(ByVal t As LinkType) As String

            Select Case t
                Case LinkType.LocalFile
                    Return "file://"
                Case LinkType.RtspFile
                    Return "rtsp://"
                Case LinkType.WebFile
                    Return "http://"
                Case Else
                    Return "file://"
            End Select

        End Function

        ''' <summary>
        ''' Removes only one trailing slash, and expects a non-empty string.
        ''' </summary>
        Private Function GetWithoutSlash(ByVal path As String) As String
            If path.Chars(path.Length - 1) = "/" Then Return path.Substring(0, path.Length - 1)

            Return path
        End Function

        Public Shared Function GetRamFilename(ByVal RaFilename As String) As String

            ' Replaces the file's own extension, whatever its letter case; folder names are kept.
            Return Path.ChangeExtension(RaFilename, ".ram")

        End Function

    End Class

End Namespace
