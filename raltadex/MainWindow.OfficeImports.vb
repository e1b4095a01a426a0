Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Runtime.Remoting.Messaging

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

End Class
