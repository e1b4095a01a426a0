' Prepares a preview folder with js and video subfolders, and copies mm_include.js into js from
' the application's Template folder, overwriting any older copy.
Imports System.IO

Namespace Strategies
	Public Class PreviewSiteMap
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

			' CreateDirectory does nothing for folders that already exist, so Build can run again
			' on an existing folder.
			System.IO.Directory.CreateDirectory(mDirectory)
			System.IO.Directory.CreateDirectory(mDirectory + "\js")
			File.Copy(appDirectory + "\Template\js\mm_include.js", mDirectory + "\js\mm_include.js", True)
			System.IO.Directory.CreateDirectory(mDirectory + "\video")
		End Sub

	End Class
End Namespace
