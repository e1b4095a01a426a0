' Keeps an ordered list of layout collections with a cursor that cycles through them in both
' directions and can jump to a layout by its type.
Namespace Layout
<Serializable()> Public Class DefaultLayout
    Dim mLayouts As New ArrayList
    Dim mCurrent As Integer = 0

    Sub AddLayout(ByVal l As LayoutCollection)
        mLayouts.Add(l)
    End Sub
    Sub NextItem()
        mCurrent += 1
        ' Wraps past the end: with three layouts, moving on from index 2 gives 3 Mod 3 = 0; on an
        ' empty list, the integer Mod by zero throws DivideByZeroException.
        mCurrent = mCurrent Mod mLayouts.Count
    End Sub

    Sub PreviousItem()
        mCurrent -= 1
        ' Stepping back from index 0 wraps to the last layout.
        If mCurrent < 0 Then
            mCurrent = mLayouts.Count - 1
        End If
    End Sub
    Function current() As LayoutCollection
        Return CType(mLayouts.Item(mCurrent), LayoutCollection)
    End Function
    ''' <summary>
    ''' Scans the whole list, so when several layouts share a type the last one wins; with no match,
    ''' the cursor stays where it was.
    ''' </summary>
    Sub SetCurrent(ByVal Type As LayoutCollection.LayoutType)
        Dim l As LayoutCollection
        Dim i As IEnumerator

        i = mLayouts.GetEnumerator
        Do While i.MoveNext
            l = CType(i.Current, LayoutCollection)
            If l.Type = Type Then
                mCurrent = mLayouts.IndexOf(l)
            End If
        Loop
    End Sub
End Class
End Namespace
