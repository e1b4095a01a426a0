' Stands in for the parts of Internet Explorer's HTML document object model (mshtml) that the program
' reaches through AxWebBrowser.Document: document.selection (type, createRange) and the text range
' (IHTMLTxtRange: htmlText, pasteHTML). The document is the HTML source of a local file; the text
' the user sees and selects is that source without its markup, and each shown character remembers
' the part of the source it comes from, so a selection maps back to HTML.
Imports System.IO
Imports System.Text

Namespace mshtml

    Public Interface IHTMLTxtRange
        ReadOnly Property htmlText() As String
        Sub pasteHTML(ByVal html As String)
    End Interface

    ''' <summary>
    ''' An HTML file loaded for display in a text box. pasteHTML changes the source and writes it
    ''' back to the same file, in the encoding it was read with.
    ''' </summary>
    Public Class HTMLDocument
        Private mFileName As String
        Private mEncoding As Encoding
        Private mSource As String
        Private mView As TextBox
        ' For shown character i, the source runs from mStart(i) to mEnd(i) (exclusive).
        Private mStart As New ArrayList
        Private mEnd As New ArrayList

        ''' <summary>
        ''' Reads the file as UTF-8, or as Latin-1 when it is not valid UTF-8.
        ''' </summary>
        Friend Sub New(ByVal fileName As String, ByVal view As TextBox)
            Dim bytes() As Byte = File.ReadAllBytes(fileName)
            mFileName = fileName
            mView = view
            Try
                mEncoding = New UTF8Encoding(False, True)
                mSource = mEncoding.GetString(bytes)
                If mSource.Length > 0 AndAlso mSource.Chars(0) = ChrW(&HFEFF) Then
                    mEncoding = New UTF8Encoding(True)
                    mSource = mSource.Substring(1)
                End If
            Catch ex As DecoderFallbackException
                mEncoding = Encoding.GetEncoding(28591)
                mSource = mEncoding.GetString(bytes)
            End Try
            Render()
        End Sub

        Public ReadOnly Property selection() As HTMLSelectionObject
            Get
                Return New HTMLSelectionObject(Me, mView.SelectionStart, mView.SelectionLength)
            End Get
        End Property

        ''' <summary>
        ''' Source span of the shown characters from first to first + length - 1.
        ''' </summary>
        Friend Sub GetSourceSpan(ByVal first As Integer, ByVal length As Integer, ByRef sourceStart As Integer, ByRef sourceEnd As Integer)
            sourceStart = mStart(first)
            sourceEnd = mEnd(first + length - 1)
        End Sub

        Friend ReadOnly Property Source() As String
            Get
                Return mSource
            End Get
        End Property

        Friend Sub Replace(ByVal sourceStart As Integer, ByVal sourceEnd As Integer, ByVal html As String)
            mSource = mSource.Substring(0, sourceStart) & html & mSource.Substring(sourceEnd)
            File.WriteAllText(mFileName, mSource, mEncoding)
            Render()
        End Sub

        ''' <summary>
        ''' Shows the text of the body: tags are left out (block tags and br become a line break),
        ''' the content of head, script and style is left out, entities are decoded and runs of
        ''' white space become one space.
        ''' </summary>
        Private Sub Render()
            Dim text As New StringBuilder
            Dim skipped As String = Nothing
            Dim inSpace As Boolean = True
            Dim i As Integer = 0
            Dim j As Integer
            mStart.Clear()
            mEnd.Clear()
            While i < mSource.Length
                Dim c As Char = mSource.Chars(i)
                If c = "<"c Then
                    j = mSource.IndexOf(">"c, i)
                    If j < 0 Then j = mSource.Length - 1
                    Dim tag As String = mSource.Substring(i + 1, j - i).ToLower()
                    Dim name As String = tag.Split(New Char() {" "c, ">"c, "/"c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, 2)(0)
                    If tag.StartsWith("/") Then name = "/" & tag.Substring(1).Split(New Char() {" "c, ">"c})(0)
                    If Not IsNothing(skipped) Then
                        If name = "/" & skipped Then skipped = Nothing
                    ElseIf name = "head" Or name = "script" Or name = "style" Then
                        skipped = name
                    ElseIf Array.IndexOf(New String() {"br", "p", "/p", "div", "/div", "tr", "li", "h1", "h2", "h3", "h4", "h5", "h6", "/h1", "/h2", "/h3", "/h4", "/h5", "/h6"}, name) >= 0 Then
                        For Each n As Char In Environment.NewLine
                            Show(text, n, i, j + 1)
                        Next
                        inSpace = True
                    End If
                    i = j + 1
                ElseIf Not IsNothing(skipped) Then
                    i += 1
                ElseIf Char.IsWhiteSpace(c) Then
                    If Not inSpace Then Show(text, " "c, i, i + 1)
                    inSpace = True
                    i += 1
                Else
                    j = i + 1
                    If c = "&"c Then
                        Dim k As Integer = mSource.IndexOf(";"c, i)
                        If k > i AndAlso k - i <= 10 Then
                            Dim decoded As String = System.Net.WebUtility.HtmlDecode(mSource.Substring(i, k - i + 1))
                            If decoded.Length = 1 Then
                                c = decoded.Chars(0)
                                j = k + 1
                            End If
                        End If
                    End If
                    Show(text, c, i, j)
                    inSpace = False
                    i = j
                End If
            End While
            mView.Text = text.ToString()
        End Sub

        Private Sub Show(ByVal text As StringBuilder, ByVal c As Char, ByVal sourceStart As Integer, ByVal sourceEnd As Integer)
            text.Append(c)
            mStart.Add(sourceStart)
            mEnd.Add(sourceEnd)
        End Sub
    End Class

    ''' <summary>
    ''' The user's selection in the shown text: type is "Text" when some text is selected, else
    ''' "None".
    ''' </summary>
    Public Class HTMLSelectionObject
        Private mDocument As HTMLDocument
        Private mFirst As Integer
        Private mLength As Integer

        Friend Sub New(ByVal document As HTMLDocument, ByVal first As Integer, ByVal length As Integer)
            mDocument = document
            mFirst = first
            mLength = length
        End Sub

        Public ReadOnly Property type() As String
            Get
                If mLength > 0 Then Return "Text"
                Return "None"
            End Get
        End Property

        Public Function createRange() As Object
            Return New HTMLTxtRange(mDocument, mFirst, mLength)
        End Function
    End Class

    ''' <summary>
    ''' The part of the HTML source under a selection, from the start of its first shown character
    ''' to the end of its last one.
    ''' </summary>
    Public Class HTMLTxtRange
        Implements IHTMLTxtRange

        Private mDocument As HTMLDocument
        Private mSourceStart As Integer
        Private mSourceEnd As Integer

        Friend Sub New(ByVal document As HTMLDocument, ByVal first As Integer, ByVal length As Integer)
            mDocument = document
            If length > 0 Then
                document.GetSourceSpan(first, length, mSourceStart, mSourceEnd)
            Else
                mSourceStart = 0
                mSourceEnd = 0
            End If
        End Sub

        Public ReadOnly Property htmlText() As String Implements IHTMLTxtRange.htmlText
            Get
                Return mDocument.Source.Substring(mSourceStart, mSourceEnd - mSourceStart)
            End Get
        End Property

        Public Sub pasteHTML(ByVal html As String) Implements IHTMLTxtRange.pasteHTML
            mDocument.Replace(mSourceStart, mSourceEnd, html)
        End Sub
    End Class

End Namespace
