''' <summary>
''' Two buttons each open their context menu just below themselves. Clicks on File menu items are
''' re-raised as MenuItemClick.
''' </summary>
Public Class PersonalizedMainMenu

    'Events
    Public Event MenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)

    'Attributes
    Private mClicked As Boolean

    Private mPosition As Point

    ''' <summary>
    ''' The arrays have room for three entries, but only indexes below MENU_NUMBER are filled, so
    ''' loops must stop there.
    ''' </summary>
    Private Const MENU_NUMBER As Integer = 2
    Private menus(2) As ContextMenu
    Private buttons(2) As PersonalizedButton

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Must follow InitializeComponent, because it reads the designer-created menus and
        ' buttons.
        initialize()
    End Sub

#Region "Methods"

    '-------------------------------------------------------------------------
    'Method: initialize 
    'This method organizes all the initialization.
    '-------------------------------------------------------------------------
    Private Sub initialize()
        ' The table must be filled before addHandlers, which loops over it.
        Me.initializeMenusTable()
        Me.addHandlers()
        reset()

        mPosition = New Point(0, 0)

        For Each item As MenuItem In Me.FileMenu.MenuItems
            AddHandler item.Click, AddressOf MenuItem_Click
        Next

    End Sub

    '-------------------------------------------------------------------------
    'Method: initializeMenusTable 
    '-------------------------------------------------------------------------
    Private Sub initializeMenusTable()
        ' buttons(i) pairs with menus(i). The handlers find a menu through Array.IndexOf on
        ' buttons.
        menus(0) = FileMenu : buttons(0) = FileButton
        menus(1) = HelpMenu : buttons(1) = HelpButton
    End Sub

    '-------------------------------------------------------------------------
    'Method: addHandlers
    'We add handlers for butons and menus because we need handlers in the control.
    '-------------------------------------------------------------------------
    Private Sub addHandlers()
        For i As Integer = 0 To MENU_NUMBER - 1
            AddHandler buttons(i).Click, AddressOf Button_Click
            AddHandler buttons(i).MouseEnter, AddressOf Button_MouseEnter
            AddHandler buttons(i).MouseLeave, AddressOf Button_MouseLeave
            AddHandler buttons(i).MouseMove, AddressOf Button_MouseMove
            AddHandler menus(i).Popup, AddressOf Menu_Popup
        Next
    End Sub

    '-------------------------------------------------------------------------
    'Method: reset 
    'This method is used to reset the state of this component 
    '-------------------------------------------------------------------------
    Private Sub reset()
        mClicked = False
    End Sub

#End Region

#Region "Handlers"

    '-------------------------------------------------------------------------
    'Handler: Button_Click 
    'This method shows the associates menu when the button is clicked and reverse
    'his state.
    '-------------------------------------------------------------------------
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A second click only clears the flag and does not reopen the menu.
        If Not mClicked Then
            'We first compute the index of the clicked button.
            menus(Array.IndexOf(buttons, sender)).Show(CType(sender, Control), New Point(0, CType(sender, PersonalizedButton).Height))
            mClicked = True
        Else
            mClicked = False
        End If
    End Sub

    '-------------------------------------------------------------------------
    'Handler: Button_MouseEnter
    'We change the menu when the button is clicked.
    '-------------------------------------------------------------------------
    Private Sub Button_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        If mClicked Then
            ' The sender must be one of the paired buttons, or IndexOf returns -1 and the array
            ' access throws.
            menus(Array.IndexOf(buttons, sender)).Show(CType(sender, PersonalizedButton), New Point(0, CType(sender, PersonalizedButton).Height))
        End If
    End Sub

    Private Sub Button_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If mClicked Then
            menus(Array.IndexOf(buttons, sender)).Show(CType(sender, PersonalizedButton), New Point(0, CType(sender, PersonalizedButton).Height))
        End If
    End Sub

    '-------------------------------------------------------------------------
    'Handler: Button_MouseLeave
    '-------------------------------------------------------------------------
    Private Sub Button_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Menu_Popup(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    '-------------------------------------------------------------------------
    'Handler: MenuItem_Click
    'Provides the user with a new eventhandler for menu items.
    '-------------------------------------------------------------------------
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is the clicked MenuItem, so the owner can tell items apart by reference.
        RaiseEvent MenuItemClick(sender, e)
    End Sub


    '-------------------------------------------------------------------------
    'Handler: Click
    '-------------------------------------------------------------------------
    Private Sub PersonalizedMainMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        reset()
    End Sub

    '-------------------------------------------------------------------------
    'Handler: LostFocus
    '-------------------------------------------------------------------------
    Private Sub PersonalizedMainMenu_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        reset()
    End Sub

    ''' <summary>
    ''' Only a set through this property clears mClicked. Setting Visible through a base-typed
    ''' reference keeps the state.
    ''' </summary>
    Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
            reset()
        End Set
    End Property

#End Region

End Class
