Namespace Layout
''' <summary>
''' One layout: its layers in timeline order. "Audio/Video" comes first, and there are at most
''' four layers because the timeline has four rows.
''' </summary>
<Serializable()> Public Class LayoutCollection
    ''' <summary>
    ''' h: the presentation is split into rows, v: into columns; the numbers are the cells of each
    ''' row or column, e.g. _h2_1 has two cells on top and one below.
    ''' </summary>
    Public Enum LayoutType
        _2_2
        _h1_1
        _h1_2
        _h2_1
        _v2_1
    End Enum

    Private mType As LayoutType
    Private mLayers As New ArrayList

    Public Sub New(ByVal type As LayoutType)
        mType = type
    End Sub

    ReadOnly Property Type() As LayoutType
        Get
            Return mType
        End Get
    End Property

    ''' <summary>
    ''' A new collection on each call, so resizing a layer of one (as ResizeVideoLayer does) leaves
    ''' the predefined geometry intact. Regions are in percent.
    ''' </summary>
    Public Shared Function getCollection(ByVal type As LayoutType) As LayoutCollection
        Dim l As New LayoutCollection(type)
        Select Case type
            Case LayoutType._2_2
                l.AddLayer(New Layer("Audio/Video", New Rectangle(1, 1, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentTopRight", New Rectangle(50, 1, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentBottomLeft", New Rectangle(1, 50, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentBottomRight", New Rectangle(50, 50, 45, 45), 0, ""))
            Case LayoutType._h1_1
                l.AddLayer(New Layer("Audio/Video", New Rectangle(1, 1, 94, 45), 0, ""))
                l.AddLayer(New Layer("ContentBottom", New Rectangle(1, 50, 94, 45), 0, ""))
            Case LayoutType._h1_2
                l.AddLayer(New Layer("Audio/Video", New Rectangle(1, 1, 94, 45), 0, ""))
                l.AddLayer(New Layer("ContentBottomLeft", New Rectangle(1, 50, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentBottomRight", New Rectangle(50, 50, 45, 45), 0, ""))
            Case LayoutType._h2_1
                l.AddLayer(New Layer("Audio/Video", New Rectangle(1, 1, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentTopRight", New Rectangle(50, 1, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentBottom", New Rectangle(1, 50, 94, 45), 0, ""))
            Case LayoutType._v2_1
                l.AddLayer(New Layer("Audio/Video", New Rectangle(1, 1, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentBottomLeft", New Rectangle(1, 50, 45, 45), 0, ""))
                l.AddLayer(New Layer("ContentRight", New Rectangle(50, 1, 45, 94), 0, ""))
        End Select
        Return l
    End Function

    Sub AddLayer(ByVal l As Layer)
        mLayers.Add(l)
    End Sub

    Function GetLayerByName(ByVal name As String) As Layer
        Dim l As Layer
        For Each l In mLayers
            If l.Name = name Then
                Return l
            End If
        Next
        Throw New raltadex.Exceptions.NoSuchLayerException(name)
    End Function

    ''' <summary>
    ''' Enumerates the layers in the order they were added.
    ''' </summary>
    Function GetEnumerator() As IEnumerator
        Return mLayers.GetEnumerator
    End Function
End Class
End Namespace
