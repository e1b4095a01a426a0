Imports DXVBLib
Imports System.Web
Imports raltadex.Application

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements Observer

End Class
