' Copy puts every file referenced by an event matching URLPredicate into the contents subfolder of
' the directory given at construction. It skips empty paths and swallows any per-file error.
Imports System.IO

Imports raltadex.Events
Imports raltadex.CollectionUtil
Imports raltadex.Application


Namespace Strategies


Public Class FileCopier

    Private mDirectory As String

    Public Sub New(ByVal dirname As String)
        mDirectory = dirname
    End Sub

    Public Sub Copy()

        Dim e As IEnumerator = ApplicationProxy.GetInstance().Events.GetEnumeratorWithPredicate(New URLPredicate())

        While e.MoveNext()
            If Not (CType(e.Current, URLEvent).File.Path = "") Then
                Dim info As FileInfo = New FileInfo(CType(e.Current, URLEvent).File.Path)
                ' Only the file name is kept: with directory D:\out, C:\img\a.png goes to
                ' D:\out\contents\a.png, and a later source with the same name overwrites it.
                Dim path As String = mDirectory & "\contents\" + info.Name

                Try
                    File.Copy(CType(e.Current, URLEvent).File.Path, path, True)
                    ' remove read-only attribute
                    If ((File.GetAttributes(path) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                        ' Cleared so a later copy with overwrite can replace this file.
                        File.SetAttributes(path, File.GetAttributes(path) And (Not FileAttributes.ReadOnly))
                    End If
                Catch e1 As Exception
                End Try
            End If
        End While

    End Sub

End Class

End Namespace
