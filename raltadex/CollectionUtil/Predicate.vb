Namespace CollectionUtil

    'this class function is used as a predicate in the iterator of the collection
    Public Class Predicate
        Public Sub New()

        End Sub

        ''' <summary>
        ''' The base case accepts every object, so a plain Predicate passes the whole collection.
        ''' </summary>
        Public Overridable Function Predicate(ByVal O As Object) As Boolean
            Return True
        End Function

    End Class

End Namespace
