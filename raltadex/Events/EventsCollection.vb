Imports raltadex.WebTvFileIO
Imports raltadex.WebTvProducerFileIOManager
Imports raltadex.Exceptions

Namespace Events

    ''' <summary>
    ''' Multimedia Project event collection class.
    ''' </summary>
    ''' <remarks>
    ''' This collection is also serializable.
    ''' </remarks>
    <Serializable()> _
    Public Class EventsCollection
        Inherits ArrayList
        Implements ISave, ILoad

#Region "LoadEventEvent"

        ''' <summary>
        ''' Load Event  Event Handler :
        ''' This custom event is raised every time an event is loaded.
        ''' This can therefore be used to add the loaded event to the display screen.
        ''' </summary>
        ''' <param name="e">BaseEvent e.</param>
        Public Delegate Sub LoadEventEventHandler(ByVal e As BaseEvent)

        ''' <summary>
        ''' Raised once per item while loading, in the saved order.
        ''' </summary>
        Public Event LoadEvent As LoadEventEventHandler

#End Region

        ' utility dictionary
        Private mDict As New Hashtable

        ' current event is seperate from enumerability
        ' note: currently this it's kinda pointless but
        ' once you add undo/redo type functionality, this
        ' will be need area
        Private mCurEvent As BaseEvent = Nothing

        ''' <summary>
        ''' Add event to collection.
        ''' </summary>
        ''' <param name="E">BaseEvent E.</param>
        ''' <remarks>Check if name of event given exists. 
        ''' if not, add events name and the event as a key/value pair the mDict.</remarks>
        Public Sub AddEvent(ByVal E As BaseEvent)
            Try
                ' Any failure here is reported as a clash of begin times. Nothing has been put in
                ' mDict yet, so there is nothing to roll back.
                Me.Add(E)
            Catch ex As Exception
                Throw New EventBeginExistsException(E.Begin)
            End Try
            Try
                mDict.Add(E.Name, E)
                mCollectionModified = True
                mCurEvent = E
            Catch ex As Exception
                ' The event is taken back out of the list so that the list and mDict keep the same
                ' members when the name is already in use.
                Me.Remove(E)
                Throw New EventNameExistsException(E.Name)
            End Try
            ' The new event sits at the end of the list, so the list is sorted again.
            Sort()
        End Sub

        ''' <summary>
        ''' To delete an event from the collection
        ''' </summary>
        Public Sub DelEvent(ByVal E As BaseEvent)
            Try
                Me.Remove(E)
                ' Both removals must go through before the collection counts as modified. Any
                ' failure here is reported as NoSuchEventException.
                mDict.Remove(E.Name)
                mCollectionModified = True
            Catch
                Throw New NoSuchEventException(E.Name)
            End Try
            Sort()
        End Sub

        ''' <summary>
        ''' To move a single event along the timeline
        ''' </summary>
        Public Sub MoveEvent(ByRef e As BaseEvent, ByVal TimePosition As Double)
            e.Begin = TimePosition
            ' this is a fix while we are writing the event dialog
            ' for the events, the length of the hiding events needs
            ' to be set to the correct value
            If e.Dependencies.Count > 0 Then
                Dim hID As IEnumerator = e.Dependencies.GetEnumerator
                While hID.MoveNext
                    If TypeOf e Is HideEvent Then
                        ' For a hide event, each dependent's length becomes its distance to the
                        ' hide event's new begin. A dependent at 10 with the hide event moved to
                        ' 25 gets 15, and moved to 4 it gets 6.
                        GetEventByName(hID.Current).Length = Math.Abs(GetEventByName(hID.Current).Begin - e.Begin)
                    Else   ' for hilighttexts and pointarrowimages
                        ' Here the moved event's own length is set. With several dependencies, the
                        ' last one enumerated wins.
                        e.Length = Math.Abs(GetEventByName(hID.Current).Begin - e.Begin)
                    End If
                End While
            End If
            ' Begin has changed, so the list is sorted again.
            Sort()
        End Sub

        ''' <summary>
        ''' Delete events (postit notes, point image, hilight text, hide image
        ''' and hide text) and all associated images and texts from the events
        ''' collection.
        ''' </summary>
        ''' <remarks>
        ''' Note that when a postit note is deleted it's also removing the
        ''' associated events, which should actually be what happens
        ''' </remarks>
        Public Sub DelDependencies(ByVal e As BaseEvent)
            Dim hID As IEnumerator = e.Dependencies.GetEnumerator

            ' if this is a postit note or a point image arrow or a hilight text event
            If TypeOf e Is HideEvent Or TypeOf e Is HilightTextEvent _
                   Or TypeOf e Is PointImageEvent Then
                ' and it's a hide event
                If TypeOf e Is HideEvent Then
                    While hID.MoveNext
                        GetEventByName(hID.Current).DelDependency(e)
                        ' After losing its hide event, the dependent is given a length of -1.
                        GetEventByName(hID.Current).Length = -1
                    End While
                Else
                    ' else it's either a HilightTextEvent or a PointArrowEvent
                    While hID.MoveNext
                        GetEventByName(hID.Current).DelDependency(e)
                    End While
                End If
            Else
                While hID.MoveNext
                    ' Other event types take their dependents with them. DelEvent changes this
                    ' collection, not e.Dependencies, so this enumeration stays valid. e itself is
                    ' not removed here.
                    DelEvent(GetEventByName(hID.Current))
                End While
            End If
            Sort()
        End Sub

#Region "UpdateDependencies"

        ''' <summary>
        ''' Updates the dependencies of the events.
        ''' When event name is changed this method update implicated events including the name of
        ''' siblings(same name) and dependent events which are events interacting with the event changed.
        ''' </summary>
        Private Sub UpdateDependencies(ByVal oldName As String, ByVal newName As String)
            ' This must run while mDict still holds the event under oldName. UpdateEvent calls it
            ' before removing the old key.
            Dim curOriginalEvent As BaseEvent = GetEventByName(oldName)
            Dim hID As IEnumerator = curOriginalEvent.Dependencies.GetEnumerator
            While hID.MoveNext
                ' Next dependent event is fetched 
                Dim curDependantEvent As BaseEvent = GetEventByName(hID.Current)
                If curDependantEvent.Dependencies.Contains(oldName) Then
                    curDependantEvent.Dependencies.Remove(oldName)
                    curDependantEvent.Dependencies.Add(newName)
                    ' Old key is removed from collection
                    mDict.Remove(curDependantEvent.Name)
                    ' Next the dependency name is updated 
                    curDependantEvent.Name = curDependantEvent.Name.Replace(oldName, newName)
                    ' The key removed above is the name from before the rename. String.Replace
                    ' changes every occurrence of oldName, so a dependent named "Hide_Logo"
                    ' becomes "Hide_Intro" when "Logo" is renamed to "Intro".
                    mDict.Add(curDependantEvent.Name, curDependantEvent)
                End If
            End While

            Dim i As Integer
            ' The original's own dependency names get the same replacement, so they still match
            ' the renamed dependents' keys.
            For i = 0 To curOriginalEvent.Dependencies.Count - 1
                curOriginalEvent.Dependencies(i) = CType(curOriginalEvent.Dependencies(i), String).Replace(oldName, newName)
            Next
            Sort()
        End Sub

#End Region

#Region "UpdateEvent"

        ''' <summary>
        ''' Used when an event attributes are changed.
        ''' </summary>
        ''' <param name="oldE">Previous BaseEvent stored in the collection</param>
        ''' <param name="newE">New updated BaseEvent which replaces the old one</param>
        ''' <remarks>The event in the collection is updated with the given paramters</remarks>
        Public Sub UpdateEvent(ByVal oldE As BaseEvent, ByVal newE As BaseEvent)
            Dim i As Integer
            ' Dependents are renamed first, while oldE is still keyed under its old name.
            If (oldE.Name = newE.Name) = False Then
                ' A name already in use is refused before anything is changed.
                If mDict.ContainsKey(newE.Name) Then Throw New EventNameExistsException(newE.Name)
                ' Updates other events that are dependents of the selected event
                UpdateDependencies(oldE.Name, newE.Name)
            End If

            ' Old key is removed from collection
            mDict.Remove(oldE.Name)

            ' Any failure in this block is reported as EventNameExistsException. The old key has
            ' already been removed by then.
            Try
                ' Once the dependencies are updated, the new event is added to the dictionary with the new key
                mDict.Add(newE.Name, newE)

                ' The dependency collection is cleared and the replaced 
                newE.Dependencies.Clear()
                ' newE takes over oldE's dependency names in the same order.
                For i = 0 To oldE.Dependencies.Count - 1
                    newE.Dependencies.Add(oldE.Dependencies(i))
                Next

                ' The original event in the sorted collection is replaced with the newly edited event
                Me(Me.IndexOf(oldE)) = newE
                mCollectionModified = True
                mCurEvent = newE
            Catch
                ' If the name already exsits an exception is raised
                Throw New EventNameExistsException(newE.Name)
            End Try
            Sort()

        End Sub

        Public Sub UpdateEventByName(ByVal curE As BaseEvent)
            Try
                ' mDict is left as it is, so curE must keep the name it is stored under. If curE
                ' is not in the list, RemoveAt throws and the catch below ignores it, leaving the
                ' list unchanged.
                Me.RemoveAt(Me.IndexOf(curE))
                Me.Add(curE)
                mCollectionModified = True
            Catch ex As Exception

            End Try
            Sort()
        End Sub

#End Region

        ''' <summary>
        ''' Set the event next to e as the Current events mCurEvent, before e is deleted.
        ''' </summary>
        ''' <param name="e">The event about to be deleted</param>
        ''' <remarks>
        ''' First get the events enumerator.
        ''' As using an enumerator to move along a collection the movenext has 
        ''' to be issued to progress to the next item in the collection as
        ''' the enumerator starts only from the first item of the collection.
        ''' Check till the given item is reached in the collection.
        ''' Set the item after it as mCurEvent.
        ''' </remarks>
        Public Sub SetCurrentNextTo(ByVal e As BaseEvent)
            ' The current event becomes the one after e. If e is the last event, it becomes the
            ' one before e, or Nothing when e is the only event. If e is not in the list, the last
            ' event becomes current. On an empty list it is Nothing.
            With Me
                Dim hID As IEnumerator = Me.GetEnumerator
                mCurEvent = Nothing
                While hID.MoveNext
                    If CType(hID.Current, BaseEvent).Equals(e) Then
                        If hID.MoveNext = False Then Exit While
                        mCurEvent = CType(hID.Current, BaseEvent)
                        Exit Sub
                    End If
                    mCurEvent = CType(hID.Current, BaseEvent)
                End While

            End With
        End Sub

        ''' <summary>
        ''' Return event at index iIndex
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal iIndex As Double) As BaseEvent
            Get
                ' Sorting on every read makes the index a position in sorted order. CInt rounds
                ' half to even, so 2.5 reads index 2 and 3.5 reads index 4.
                Sort()
                Return CType(MyBase.Item(CInt(iIndex)), BaseEvent)
            End Get
        End Property

        ''' <summary>
        ''' Return event with name Name
        ''' </summary>
        ''' <remarks>
        ''' Uses the private hash table to return the requested event instead of pointlessly looping
        ''' through the whole collection when we don't need to. Should give better performance.
        ''' </remarks>
        Public Function GetEventByName(ByVal Name As String) As BaseEvent
            ' Hashtable returns Nothing for an unknown name and throws for a Nothing name.
            Return mDict(Name)
        End Function

        ''' <summary>
        ''' So we don't hide the default array list enumerator
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator
            Return MyBase.GetEnumerator
        End Function

        ''' <summary>
        ''' return an enumerator that only returns items that satisfy a
        ''' predicate P which is passed in.
        ''' see comments on the EnumeratorWithPredicate class for more info.
        ''' </summary>
        Public Function GetEnumeratorWithPredicate(ByVal P As CollectionUtil.Predicate) _
               As System.Collections.IEnumerator
            ' Changing the collection while this enumerator is in use makes the underlying
            ' ArrayList enumerator throw on the next MoveNext.
            Return New CollectionUtil.EnumeratorWithPredicate(Me.GetEnumerator, P)
        End Function

#Region "Events collection navigation functions and properites"

#Region "Current event property and navigation functions"

        Public Property CurrentEvent() As BaseEvent
            Get
                Return mCurEvent
            End Get
            Set(ByVal Value As BaseEvent)
                mCurEvent = Value
                ' Any assignment here clears the modified flag, including those made by
                ' PreviousEvent and NextEvent.
                mCollectionModified = False
            End Set
        End Property

        Public Function First() As BaseEvent
            Dim hID As IEnumerator = Me.GetEnumerator
            If hID.MoveNext Then
                Return CType(hID.Current, BaseEvent)
            End If
            ' An empty list gives Nothing. Neither First nor Last sorts first.
            Return Nothing
        End Function

        Public Function [Last]() As BaseEvent
            Dim hID As IEnumerator = Me.GetEnumerator
            Dim e As BaseEvent = Nothing
            While hID.MoveNext
                e = CType(hID.Current, BaseEvent)
            End While
            Return e
        End Function

        Public Sub PreviousEvent()
            Dim hID As IEnumerator = Me.GetEnumerator
            Dim p As BaseEvent = Nothing
            While hID.MoveNext
                If CType(hID.Current, BaseEvent).Equals(mCurEvent) Then
                    ' Nothing changes when the current event is the first one, is not in the list,
                    ' or is Nothing.
                    If IsNothing(p) Then Exit Sub
                    Me.CurrentEvent = p
                    Exit Sub
                End If
                p = CType(hID.Current, BaseEvent)
            End While
        End Sub

        Public Sub NextEvent()
            Dim hID As IEnumerator = Me.GetEnumerator
            Dim n As BaseEvent = Nothing
            While hID.MoveNext
                If CType(hID.Current, BaseEvent).Equals(mCurEvent) Then
                    ' Nothing changes when the current event is the last one or is not in the
                    ' list.
                    If hID.MoveNext() = True Then n = CType(hID.Current, BaseEvent)
                    If IsNothing(n) Then Exit Sub
                    Me.CurrentEvent = n
                    Exit Sub
                End If
            End While

        End Sub

#End Region

#Region "Collection modified property and other functions"

        ''' <summary>
        ''' Setting this to true when ever a change is made to the collection
        ''' This is done when new events are added, deleted or moved
        ''' </summary>
        Dim mCollectionModified As Boolean
        Public Property CollectionModified() As Boolean
            Get
                Return mCollectionModified
            End Get
            Set(ByVal Value As Boolean)
                mCollectionModified = Value
            End Set
        End Property

        ''' <summary>
        ''' gets events which match the given timecode BeginTime.
        ''' </summary>
        ''' <returns>returns an array of events that match the 
        ''' passed argument Begintime; else returns null</returns>
        Public Function GetEventByTime(ByVal BeginTime As Double) As BaseEvent()

            Dim tmpArr As BaseEvent()
            Dim arrCount As Integer = 0
            Dim hID As IEnumerator = Me.GetEnumerator()
            While (hID.MoveNext)
                If (CType(hID.Current, BaseEvent).Begin = BeginTime) Then
                    ' The array grows by one for each match. With no match it is never created and
                    ' Nothing is returned. Two events at 12.5 give an array of length 2. Begin is
                    ' compared with exact Double equality.
                    ReDim Preserve tmpArr(arrCount)
                    tmpArr(arrCount) = CType(hID.Current, BaseEvent)
                    arrCount = arrCount + 1
                End If
            End While
            Return (tmpArr)

        End Function

#End Region

#End Region

#Region "File I/O functions"

        ''' <summary>
        ''' Save function saves the event collection. Any other seralizable collections in the 
        ''' event collection will be also saved as they also contain the save function.
        ''' </summary>
        ''' <param name="manager">Provides the file interface.</param>
        Public Sub Save(ByVal manager As FileIOWriter) Implements ISave.Save
            With Me
                If Not IsNothing(mCurEvent) Then
                    ' Only the type and name of the current event are written. Load finds it again
                    ' by name once the collection has been read.
                    manager.WriteStart("mCurEvent", "", "")
                    manager.Write("GetType.FullName", mCurEvent.GetType.FullName)
                    manager.Write("Name", mCurEvent.Name)
                    manager.WriteEnd()
                End If

                Dim hID As IEnumerator = .GetEnumerator
                ' Length holds the item count. Load reads exactly that many children, named i_0,
                ' i_1 and so on.
                manager.WriteStart("Collection", "Length", (CStr(.ToArray.Length)))
                Dim iCount As Integer = 0
                While hID.MoveNext
                    manager.WriteStart("i_" & CStr(iCount), "", "")
                    manager.Write("GetType.FullName", CType(hID.Current, BaseEvent).GetType.FullName)
                    ' Each item's Save is called late-bound and writes inside its own i_n element.
                    hID.Current.Save(manager)
                    manager.WriteEnd()
                    iCount = iCount + 1
                End While
                manager.WriteEnd()
                ' This is written after the Collection element is closed, which is where Load
                ' reads it after leaving that element.
                manager.Write("mCollectionModified", CStr(mCollectionModified))
            End With
        End Sub

        ''' <summary>
        ''' loads an events collection from the passed manager object.
        ''' </summary>
        ''' <remarks>gets type name of objects being loaded.
        ''' passes control to that specific objects type load function to
        ''' load the relevant objects.  when the type specific object load function
        ''' returns, the LoadEvent event is raised with the loaded object.</remarks>
        Public Sub Load(ByVal manager As FileIOReader) Implements ILoad.Load

            Dim objClassType As Type
            Dim iCount As Integer
            Dim obj As Object

            With Me
                manager.SetReadElement("Collection")
                Dim iLength As Integer = CInt(manager.ReadAttribute("Length"))
                For iCount = 0 To iLength - 1
                    manager.SetReadElement("i_" & CStr(iCount))
                    objClassType = Type.GetType(manager.ReadProperty("GetType.FullName"))
                    ' Types that do not derive from BaseEvent are rejected before any instance is
                    ' created. Activator.CreateInstance needs a public parameterless constructor.
                    If objClassType IsNot Nothing AndAlso Not GetType(BaseEvent).IsAssignableFrom(objClassType) Then
                        Throw New InvalidCastException(objClassType.FullName)
                    End If
                    obj = Activator.CreateInstance(objClassType)
                    obj.Load(manager)
                    ' Load never adds events to this collection itself. A LoadEvent handler has to
                    ' add each one, for example through AddEvent, or the lookup of the current
                    ' event by name further down finds nothing.
                    RaiseEvent LoadEvent(CType(obj, BaseEvent))
                    manager.SetReadParentElement()
                Next

                manager.SetReadParentElement()
                Me.CollectionModified = CBool(manager.ReadProperty("mCollectionModified"))
            End With

            If Not manager.IsEmpty("mCurEvent") Then
                manager.SetReadElement("mCurEvent")
                ' Setting CurrentEvent clears the modified flag, so whenever a current event was
                ' saved, the flag read above ends up False. This runs after the loop because the
                ' event is found by name among the events already loaded.
                CurrentEvent = GetEventByName(manager.ReadProperty("Name"))
                manager.SetReadParentElement()
            End If

        End Sub

#End Region

    End Class

End Namespace


'An enumerator is a generic way of iterating over the members of a collection, similar
'to an iterator or a cursor used for iterating over a database record set.
'The EnumeratorWithPredicate class does two things:
'1) it allows you to iterate over a collection without using raw index indexers
'2) it allows you to iterate a sub set of the collection
'When you want to iterate over a collection regardless of what collection type
'you are using you should use the Enumerator of that collection.  So what you
'do is add a "GetEnumerator() as IEnumerator" method to your collection class
'and within that method you call the GetEnumerator() method of the collection you
'are using.  What this does is return a System.Collections.IEnumerator 
'object which has a method MoveNext that can iterate over the current collection.
'Once you want to enumerate over it you use the following syntax (where mMembers is the collection)
'Dim hID as IEnumerator=mMembers.GetEnumerator() 'note that mMembers is an object with a GetEnumerator 
'While hID.MoveNext ' method. this could be an enumerable collection like Hashtables Collections ArrayLists etc.
'  ... do something here with hID.Current (which is the current item in the collection)
'End While
'Notice that the index is never referenced. When you use the .GetEnumerator method
'you will never have to deal with an index, instead you will always use the hID.Current 
'property to get the current item in the collection. Where an object to return if equality is 
'reached occurs for example you would do: 
'While hID.MoveNext 
'  Dim item as BaseEvent=CType(hID.Current,BaseEvent) ' BaseEvent is a class we define in our application and "item" is an instance thereof
'  If item.Name="Foo" Then return item 'Foo is the name of the object being searched for
'End While
'
'What the enumerator is doing is internally keeping its own reference of a pointer to the current
'index in the collection it is enumerating over.


Namespace CollectionUtil
    ''' <summary>
    ''' Enumerator that only returns the items of an underlying enumerator
    ''' that satisfy a predicate.
    ''' please see the comments above for
    ''' an explaination of enumeration and predicates in .NET.
    ''' </summary>
    Public Class EnumeratorWithPredicate
        Implements IEnumerator

        ''' <summary>
        ''' class-level var to hold the original generic enumerator passed in
        ''' </summary>
        ''' <remarks>The original Enumerator we use to access the underlying collection.</remarks>
        Private mI As IEnumerator
        ''' <summary>
        ''' class-level var to hold the predicate interface passed in
        ''' </summary>
        ''' <remarks>A variable to hold the predicate functions</remarks>
        Private mP As Predicate

        ''' <summary>
        ''' constructor simply takes an enumerator and a predicate and sets
        ''' the class vars to remember them.
        ''' </summary>
        Public Sub New(ByVal I As IEnumerator, ByVal P As Predicate)
            ' Moving this wrapper also moves the enumerator passed in.
            mI = I
            mP = P
        End Sub

        ''' <summary>
        ''' movenext checks that the predicate function returns true
        ''' for the current item.  Note that this function is neccasary
        ''' to implement the IEnumerator interface that this class uses.
        ''' </summary>
        ''' <remarks>
        ''' Enumerator MoveNext function, iterates over the Enumerator until 
        ''' The next item (underlying collection item) matches the given predicate.
        ''' </remarks>
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            With Me
                While mI.MoveNext
                    ' Items are skipped until one satisfies the predicate. The result is False
                    ' once the underlying enumerator is exhausted.
                    If mP.Predicate(mI.Current) Then Return True
                End While
            End With
            Return False
        End Function

        ''' <summary>
        ''' reset calls the original generic collection reset
        ''' </summary>
        ''' <remarks>
        ''' Enumerator Reset function, Calls the underlying collections enumerator reset function
        ''' </remarks>
        Public Sub Reset() Implements IEnumerator.Reset
            ' After Reset, filtering starts again from the first underlying item.
            mI.Reset()
        End Sub

        ''' <summary>
        ''' the current object is calculated based on where we
        ''' are with regards to the original enumerator and it's
        ''' predicate.
        ''' </summary>
        ''' <remarks>Since the MoveNext function above has already iterated the object past items that don't match the predicate
        ''' this function simply calls the original enumerators Current item function and returns 
        ''' the current object.
        ''' </remarks>
        Public ReadOnly Property Current() As Object Implements IEnumerator.Current
            Get
                ' This is valid only after MoveNext has returned True, and then holds an item that
                ' satisfied the predicate.
                Return mI.Current
            End Get
        End Property

    End Class
End Namespace
