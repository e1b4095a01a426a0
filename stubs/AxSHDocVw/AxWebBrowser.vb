' Stands in for AxSHDocVw.AxWebBrowser, the Windows Forms wrapper of Internet Explorer's WebBrowser
' ActiveX control (aximp of shdocvw.dll), which cannot run outside Windows. It shows the text of the
' HTML page it is given in a read-only text box, where the user can select; the selection reaches
' the page through Document (see HTMLDocument.vb).
Imports System.ComponentModel

Namespace AxSHDocVw

    ''' <summary>
    ''' Navigate loads a local HTML file and raises DocumentComplete once its text is shown. Document
    ''' is Nothing until the first page is loaded.
    ''' </summary>
    Public Class AxWebBrowser
        Inherits Control
        Implements ISupportInitialize

        Public Event DocumentComplete(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)

        Private WithEvents mView As TextBox
        Private mDocument As mshtml.HTMLDocument
        Private mOcxState As AxHost.State

        Public Sub New()
            MyBase.New()
            mView = New TextBox
            mView.Multiline = True
            mView.ReadOnly = True
            mView.HideSelection = False
            mView.ScrollBars = ScrollBars.Vertical
            mView.BackColor = Color.White
            mView.Dock = DockStyle.Fill
            Controls.Add(mView)
        End Sub

        ''' <summary>
        ''' Kept for the designer only; there is no ActiveX state to restore.
        ''' </summary>
        Public Property OcxState() As AxHost.State
            Get
                Return mOcxState
            End Get
            Set(ByVal Value As AxHost.State)
                mOcxState = Value
            End Set
        End Property

        ''' <summary>
        ''' The page shown, as an object reached late-bound like IE's document (selection.type,
        ''' selection.createRange).
        ''' </summary>
        Public ReadOnly Property Document() As Object
            Get
                Return mDocument
            End Get
        End Property

        ''' <summary>
        ''' url is a local file path or a file: URL.
        ''' </summary>
        Public Sub Navigate(ByVal url As String)
            If url.StartsWith("file:") Then url = New Uri(url).LocalPath
            mDocument = New mshtml.HTMLDocument(url, mView)
            RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>
    ''' Argument of AxWebBrowser.DocumentComplete.
    ''' </summary>
    Public Class DWebBrowserEvents2_DocumentCompleteEvent
    End Class

End Namespace
