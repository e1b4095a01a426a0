''' <summary>
''' The user's special folders.
''' </summary>
Public Class clsFolderBrowser

    Public Enum CSIDL
        PERSONAL
        MYPICTURES
    End Enum

    ''' <summary>
    ''' The folder's path, ending with a directory separator. With create, a missing folder is
    ''' created. hwndOwner is not used.
    ''' </summary>
    Public Function getSpecialFolder(ByVal hwndOwner As IntPtr, ByVal folder As CSIDL, ByVal create As Boolean) As String
        Dim f As Environment.SpecialFolder = Environment.SpecialFolder.Personal
        If folder = CSIDL.MYPICTURES Then
            f = Environment.SpecialFolder.MyPictures
        End If
        Dim s As String = Environment.GetFolderPath(f)
        If create Then
            IO.Directory.CreateDirectory(s)
        End If
        Return s & IO.Path.DirectorySeparatorChar
    End Function

End Class
