' Keeps one state object per user-interface item and routes queries and state changes to it.
' Callers first register each item with AddItemState, which picks the concrete state class for the
' ItemType and wires it to an observer. GetProperty and GotoState then find the item by the same
' key.
Namespace Application

    Public Class ApplicationState
        ''' <summary>
        ''' Maps each registered ItemType to the single ItemState built for it. It is filled only by
        ''' AddItemState and read by GetProperty and GotoState.
        ''' </summary>
        Private mItemStates As New Hashtable

        Public Enum ItemType
            Menu1
            LayoutSettings
            VideoSettings
            PublicationSettings
            PublicationServerSettings
            EventChooser
            LoadURLDialog
            CallJavascriptDialog
            IncrustImageDialog
            Events
            Progress
        End Enum
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Builds the state object matching T, hands it this ApplicationState and the observer, and
        ''' stores it under T. Hashtable.Add throws ArgumentException if T is already registered, so
        ''' each type can be added once. A value outside the enum matches no Case and adds nothing.
        ''' </summary>
        Public Sub AddItemState(ByVal T As ItemType, ByRef Obs As Observer)

            Select Case T
                Case ItemType.Menu1
                    mItemStates.Add(T, New Menu1State(Me, Obs))
                Case ItemType.LayoutSettings
                    mItemStates.Add(T, New LayoutSettingsState(Me, Obs))
                Case ItemType.VideoSettings
                    mItemStates.Add(T, New VideoSettingsState(Me, Obs))
                Case ItemType.PublicationSettings
                    mItemStates.Add(T, New PublicationSettingsState(Me, Obs))
                Case ItemType.PublicationServerSettings
                    mItemStates.Add(T, New PublicationServerSettingsState(Me, Obs))
                Case ItemType.EventChooser
                    mItemStates.Add(T, New EventChooserState(Me, Obs))
                Case ItemType.LoadURLDialog
                    mItemStates.Add(T, New LoadURLState(Me, Obs))
                Case ItemType.CallJavascriptDialog
                    mItemStates.Add(T, New CallJavascriptState(Me, Obs))
                Case ItemType.IncrustImageDialog
                    mItemStates.Add(T, New IncrustImageState(Me, Obs))
                Case ItemType.Events
                    mItemStates.Add(T, New EventsState(Me, Obs))
                Case ItemType.Progress
                    mItemStates.Add(T, New ProgressState(Me, Obs))
            End Select
        End Sub

        ''' <summary>
        ''' If T was never added, the Hashtable returns Nothing and the call fails with a
        ''' NullReferenceException, so AddItemState must come first.
        ''' </summary>
        Public Function GetProperty(ByVal T As ItemType, ByVal name As String) As Boolean
            Dim state As ItemState = mItemStates(T)
            Return state.GetProperty(name)
        End Function

        ''' <summary>
        ''' Each ItemState subclass reads S against its own enum.
        ''' </summary>
        Public Sub GotoState(ByVal T As ItemType, ByVal S As Integer)
            Dim state As ItemState = mItemStates(T)
            state.GotoState(S)

        End Sub

    End Class

End Namespace
