Namespace Layout
''' <summary>
''' The layouts for one presentation size: the size in pixels that the layers' percent regions
''' refer to. Project.GetLayoutBuilder makes one for the project's size.
''' </summary>
<Serializable()> Public Class LayoutBuilder
    Private mSize As System.Drawing.Size

    Public Sub New(ByVal size As System.Drawing.Size)
        mSize = size
    End Sub

    ReadOnly Property Size() As System.Drawing.Size
        Get
            Return mSize
        End Get
    End Property
End Class
End Namespace
