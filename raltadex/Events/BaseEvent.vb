' Models a named event with a start, a length and a list of the names of events it depends on.
' Events sort by start and then by name through IComparable, and the Equals overloads match on
' those same two fields. Load and Save persist the fields through the file IO manager under their
' field names, with dependencies written as a counted element of i_0, i_1, … entries. Subclasses
' change the sort order by overriding compareTo and may override setDialogProperties, which does
' nothing here.
Imports raltadex.WebTvProducerFileIOManager
Imports raltadex.WebTvFileIO

Namespace Events
<Serializable()> _
Public Class BaseEvent
    Implements IComparable, raltadex.WebTvFileIO.ILoad, raltadex.WebTvFileIO.ISave

#Region "Private Variables"
    Protected mName As String
    Protected mBegin As Double
    Protected mLength As Double
    ''' <summary>
    ''' Holds names rather than events, so renaming an event does not update lists that already
    ''' depend on it.
    ''' </summary>
    Protected mDependencies As ArrayList
#End Region

    Public Sub New()
        mDependencies = New ArrayList()
        mName = ""
        ' mLength stays 0 here, whereas the three-argument constructor defaults it to -1.
        mBegin = 0
    End Sub

    Public Sub New(ByVal e As BaseEvent)
        ' Clone gives the copy its own list, so adding or removing dependencies on one event
        ' leaves the other unchanged.
        mDependencies = e.mDependencies.Clone
        mName = e.mName
        mBegin = e.mBegin
        mLength = e.mLength
    End Sub

    Public Sub New(ByVal Name As String, _
        ByVal Begin As Double, _
        Optional ByVal Length As Double = -1)

        mDependencies = New ArrayList()
        mName = Name
        mBegin = Begin
        mLength = Length
    End Sub

    Public Overridable Sub setDialogProperties(ByVal configurationAppSettings As Configuration.AppSettingsReader, _
                                               ByVal Handle As IntPtr)
        'Default Do Nothing
    End Sub

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Public Property Begin() As Double
        Get
            Return mBegin
        End Get
        Set(ByVal newBegin As Double)
            mBegin = newBegin
        End Set
    End Property

    Public Property Length() As Double
        Get
            Return mLength
        End Get
        Set(ByVal newLength As Double)
            mLength = newLength
        End Set
    End Property

    Public Sub AddDependency(ByRef e As BaseEvent)
        mDependencies.Add(e.Name)
    End Sub

    ''' <summary>
    ''' ArrayList.Remove drops only the first matching name and ignores a name that is not present.
    ''' </summary>
    Public Sub DelDependency(ByRef e As BaseEvent)
        mDependencies.Remove(e.Name)
    End Sub

    Public ReadOnly Property Dependencies() As ArrayList
        Get
            Return mDependencies
        End Get
    End Property

    Public Function CheckIt() As Boolean
        Return (Me.mName <> "")
    End Function

    ''' <summary>
    ''' The instance itself is not consulted; only begin and name are compared, exactly, so length
    ''' and dependencies play no part.
    ''' </summary>
    Public Overloads Function Equals(ByVal o1 As Object, ByVal o2 As Object) As Boolean
        Dim isIt As Boolean = False
        If TypeOf o1 Is BaseEvent And TypeOf o2 Is BaseEvent Then
            If CType(o1, BaseEvent).mBegin = CType(o2, BaseEvent).mBegin Then _
            If CType(o1, BaseEvent).Name = CType(o2, BaseEvent).Name Then isIt = True
        End If
        Return isIt
    End Function

    Public Function BeginEquals(ByVal o1 As Object, ByVal o2 As Object) As Boolean
        Return TypeOf o1 Is BaseEvent And TypeOf o2 Is BaseEvent AndAlso CType(o1, BaseEvent).mBegin = CType(o2, BaseEvent).mBegin
    End Function

    Public Overloads Function Equals(ByVal o2 As Object) As Boolean
        Dim isIt As Boolean = False
        If TypeOf o2 Is BaseEvent Then
            If Me.mBegin = CType(o2, BaseEvent).mBegin Then _
            If Me.Name = CType(o2, BaseEvent).Name Then isIt = True
        End If
        Return isIt
    End Function

    ''' <summary>
    ''' An earlier begin sorts first. Equal begins fall back to name order, e.g. two events at 5
    ''' named "b" and "a" give +1. Any non-BaseEvent compares as equal.
    ''' </summary>
    Protected Overridable Function compareTo(ByVal obj As Object) As Integer
        If TypeOf obj Is BaseEvent Then
            Dim ev As BaseEvent = CType(obj, BaseEvent)

            If Me.Begin < ev.Begin Then
                Return -1
            ElseIf Me.Begin = ev.Begin Then
                Return Me.Name.CompareTo(ev.Name)
            Else
                Return +1
            End If
        End If
        Return 0
    End Function

    Private Function IComparableCompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Return Me.compareTo(obj)
    End Function

    ''' <summary>
    ''' Reads the names Save writes; dependency entries are appended to the current list, so an
    ''' event that already has dependencies keeps them.
    ''' </summary>
    Public Sub Load(ByVal manager As FileIOReader) Implements ILoad.Load
        mName = manager.ReadProperty("mName")
        mBegin = CDbl(manager.ReadProperty("mBegin"))
        mLength = CDbl(manager.ReadProperty("mLength"))

        manager.SetReadElement("mDependencies")
        Dim count As Integer = CInt(manager.ReadAttribute("Length"))
        Dim i As Integer
        For i = 0 To count - 1
            mDependencies.Add(manager.ReadProperty("i_" & i))
        Next
        manager.SetReadParentElement()
    End Sub

    Public Sub Save(ByVal manager As FileIOWriter) Implements ISave.Save
        manager.Write("mName", mName)
        manager.Write("mBegin", CStr(mBegin))
        manager.Write("mLength", CStr(mLength))

        ' The count goes into the Length attribute so Load knows how many i_ entries to read back.
        manager.WriteStart("mDependencies", "Length", CStr(mDependencies.ToArray.Length))
        Dim i As IEnumerator = mDependencies.GetEnumerator
        Dim j As Integer = 0
        Do While i.MoveNext()
            manager.Write("i_" & j, CStr(i.Current))
            j += 1
        Loop
        manager.WriteEnd()
    End Sub
End Class
End Namespace
