Namespace Application


    Public Class State 'Propeties define the state of some entity

#Region " Private Members "
        Protected mProperties As Hashtable '←state properties
#End Region
#Region "Initialization"

        Public Sub New()
            mProperties = New Hashtable
        End Sub
#End Region

        Public Function GetProperty(ByVal name As String) As Boolean
            Return mProperties(name)
        End Function

    End Class
End Namespace
