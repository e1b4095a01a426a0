Imports raltadex.WebTvProducerFileIOManager

Namespace Events
''' <summary>
''' The key keeps the members in mTable; the key and every member hold the group's average begin in
''' mKeyBegin.
''' </summary>
<Serializable()> _
Public Class ComposedEvent
    Inherits BaseEvent


#Region "Private Variables"
    Protected mKey As ComposedEvent
    Protected mKeyBegin As Double
    Protected mTable As ArrayList
#End Region

    Public Sub New(ByVal e As ComposedEvent)
        MyBase.New(e)
        mKey = e.mKey
        mKeyBegin = e.mKeyBegin
        ' Clone is shallow: the copy shares the member events with e.
        mTable = e.mTable.Clone
    End Sub

    Public Sub New()
        MyBase.New("", 0, -1)
        mKey = Nothing
        mKeyBegin = Me.Begin
        mTable = New ArrayList
    End Sub

    Public Sub New(ByVal Name As String, _
        ByVal Begin As Double, _
        Optional ByVal Length As Double = -1, _
        Optional ByVal Key As BaseEvent = Nothing)

        MyBase.New(Name, Begin, Length)
        mKey = Key
        mKeyBegin = Begin
        mTable = New ArrayList
    End Sub

    Public Sub AddEvent(ByVal e As ComposedEvent)
        ' Acts only on a key (Equals compares Begin and Name, not references) and never adds the
        ' event to itself.
        If (Not IsNothing(mKey)) AndAlso mKey.Equals(Me) And Not e Is Me Then
            mTable.Add(e)
            e.mKey = Me
            e.mTable = New ArrayList
            SetKeyBeginValue()
        End If
    End Sub

    Private Sub SetKeyBeginValue()
        If mTable.Count = 0 And Me.Key Is Me Then
            Me.Key = Nothing
            Return
        Else
            Dim avgBegin As Double
            avgBegin = Me.Begin
            Dim i, j As Integer
            For i = 0 To mTable.Count - 1
                avgBegin += CType(mTable(i), ComposedEvent).Begin
            Next
            ' E.g. key at 10 with members at 20 and 30 gives (10+20+30)/3 = 20.
            mKeyBegin = avgBegin / (mTable.Count + 1)
            For j = 0 To mTable.Count - 1
                CType(mTable(j), ComposedEvent).mKeyBegin = mKeyBegin
            Next
        End If
    End Sub

    ''' <summary>
    ''' Averages first so CenterKey compares against current begins, then again on the key, which
    ''' may have changed.
    ''' </summary>
    Public Sub Refresh()
        SetKeyBeginValue()
        CenterKey()
        If IsNothing(mKey) Then
            SetKeyBeginValue()
        Else
            mKey.SetKeyBeginValue()
        End If
    End Sub

    ''When the keyBegin is closer to another event of the key's group,
    ''that event becomes the new key, so that users can shift between groups more easily.
    Private Sub CenterKey()
        If Not IsNothing(Me.mKey) Then
            ' Only a member strictly closer to the average replaces the key; on a tie the key
            ' stays.
            Dim diff As Double = System.Math.Abs(Me.mKeyBegin - Me.mKey.Begin)
            Dim temp As ComposedEvent = Nothing
            Dim i As Integer
            For i = 0 To mTable.Count - 1
                If (diff > System.Math.Abs(Me.mKeyBegin - CType(mTable(i), ComposedEvent).Begin)) Then
                    temp = CType(mTable(i), ComposedEvent)
                    diff = System.Math.Abs(Me.mKeyBegin - CType(mTable(i), ComposedEvent).Begin)
                End If
                '"temp" is the one that needs to be new key
            Next
            If (Not IsNothing(temp)) Then
                Dim oldkey_temp As ComposedEvent
                ' The copy keeps the old key's member list, which the Clear below empties.
                oldkey_temp = New ComposedEvent(temp.mKey)
                temp.KeyCreate()
                For i = 0 To oldkey_temp.mTable.Count - 1
                    temp.AddEvent(CType(oldkey_temp.mTable.Item(i), ComposedEvent))
                    'while "temp" is set to the new key, "oldkey" is set to group
                Next
                oldkey_temp.Key.mTable.Clear()
                temp.AddEvent(oldkey_temp.Key)
                'clear the new key from the table of the group
                oldkey_temp.Key = temp
                'oldkey now belongs to temp, and take the role of a group event
            End If
        End If

    End Sub

    'Group property "DelEvent"
    'NOTE: If you want to delete an event from a GROUP, just set Obj.Key = nothing
    Public Sub DelEvent(ByRef e As ComposedEvent)
        ' Works on e, not on this event; deleting a key hands its group to the first member.
        If e.Key Is e Then
            e.KeyDelete()
        Else
            e.mKey.mTable.Remove(e)
            e.mKey.SetKeyBeginValue()
            e.mKey = Nothing
        End If
    End Sub

    Public Sub KeyCreate()
        mTable = New ArrayList
        Me.Key = Me
    End Sub

    Public Sub KeyDelete()
        ' Needs at least one member; with several, the first member becomes key of the rest.
        If mTable.Count = 1 Then
            CType(mTable(0), ComposedEvent).Key = Nothing
        Else
            CType(mTable(0), ComposedEvent).KeyCreate()
            Dim i As Integer
            For i = 1 To mTable.Count - 1
                CType(mTable(0), ComposedEvent).AddEvent(CType(mTable(i), ComposedEvent))
            Next
        End If
        mTable = New ArrayList
        Me.Key = Nothing
    End Sub

    Public ReadOnly Property EventList() As ArrayList
        Get
            ' Sorts the stored list in place and returns it, not a copy.
            mTable.Sort()
            Return mTable
        End Get
    End Property

    Public Property Key() As ComposedEvent
        Get
            Return mKey
        End Get
        Set(ByVal s As ComposedEvent)
            mKey = s
            If IsNothing(mKey) Then
                mKeyBegin = Me.Begin
            Else
                mKeyBegin = s.KeyBegin
            End If
        End Set
    End Property

    Public ReadOnly Property KeyBegin() As Double
        Get
            Return mKeyBegin
        End Get
    End Property

    Public Function CheckIt() As Boolean
        Return (mName <> "") And Not IsNothing(mKey)
    End Function

    ''' <summary>
    ''' Key and members are not saved; only the BaseEvent fields are.
    ''' </summary>
    Public Overloads Sub Save(ByVal manager As FileIOWriter)
        MyBase.Save(manager)
    End Sub

    Public Overloads Sub Load(ByVal manager As FileIOReader)
        MyBase.Load(manager)
    End Sub
End Class
End Namespace
