Imports raltadex.Layout
Namespace CollectionUtil


    Public Class BelongToLayerPredicate
        Inherits Predicate

        Private mP As Predicate
        Private mLayer As Layer

        Public Sub New(ByRef P As Predicate, ByVal layer As Layer)
            mP = P
            mLayer = layer
        End Sub

        ''' <summary>
        ''' The wrapped predicate must match too. Compares layers by name only. A failed cast or a
        ''' missing layer counts as no match instead of raising an error.
        ''' </summary>
        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Try
                Return mP.Predicate(O) AndAlso CType(O, raltadex.Events.URLEvent).Layer.Name = mLayer.Name
            Catch
                Return False
            End Try
        End Function

    End Class


End Namespace
