Namespace Strategies

  Class WebPublisher
    Implements Publisher

    Private mDirName As String
    Private mFtp As FtpTransfer
    Private mPublisher As LocalPublisher
    Private mCanceled As Boolean

    Public Sub New(ByVal dir As String, ByVal type As Application.Project.PresentationType)
      mPublisher = New LocalPublisher(dir, type, False)
      mFtp = New FtpTransfer
      mDirName = dir
    End Sub

    Public WriteOnly Property StopRatio() As Integer Implements Publisher.StopRatio
      Set(ByVal Value As Integer)
      End Set
    End Property

    Public Sub Cancel() Implements Publisher.Cancel
      mCanceled = True
      mPublisher.Cancel()
    End Sub

    ''' <summary>
    ''' Builds the presentation into the local directory, uploads that directory over FTP, then
    ''' deletes it. The order matters, and an exception in any step skips the steps after it.
    ''' A publish canceled during the build is not uploaded.
    ''' </summary>
    Public Sub Publish() Implements Publisher.Publish
      mPublisher.StopRatio = 99
      mPublisher.Publish()
      If Not mCanceled Then mFtp.Transfer(mDirName)
      LocalSiteMap.DeleteDirectory(mDirName)
    End Sub

    Public Sub SetProducer(ByRef Prod As AxHelixProducerLib.AxHelixProducer) Implements Publisher.SetProducer
      mPublisher.SetProducer(Prod)
    End Sub
  End Class

End Namespace
