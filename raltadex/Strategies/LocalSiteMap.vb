' Creates a published site's folder tree (js, video and contents) and copies mm_include.js into js
' from the application's Template folder. DeleteDirectory removes a folder together with
' everything under it.
Imports System.IO

Namespace Strategies
	Public Class LocalSiteMap
		Implements SiteMap
		
		Private mDirectory As String
		
		Public Sub New(ByVal dir As String)
			mDirectory = dir
		End Sub

		Public ReadOnly Property Directory() As String Implements SiteMap.Directory
			Get
				Return mDirectory
			End Get
		End Property
        
		Public Sub Build() Implements SiteMap.Build
			BuildDirectory()
		End Sub

		Public Sub BuildDirectory()
			Dim appDirectory As String = Application.ApplicationProxy.GetInstance().ApplicationDirectory
			
			System.IO.Directory.CreateDirectory(mDirectory)
			System.IO.Directory.CreateDirectory(mDirectory + "\js")
            System.IO.Directory.CreateDirectory(mDirectory + "\video")
            System.IO.Directory.CreateDirectory(mDirectory + "\contents")
            ' True overwrites an existing copy, so running Build again refreshes the script.
            File.Copy(appDirectory + "\Template\js\mm_include.js", mDirectory + "\js\mm_include.js", True)
		End Sub

		Public Shared Sub DeleteDirectory(ByVal dir As String)
			Dim di As DirectoryInfo = New DirectoryInfo(dir)
			' Deletes recursively, and throws DirectoryNotFoundException if the folder does not
			' exist.
			di.Delete(True)
		End Sub

	End Class
End Namespace
