' Exposes a WinForms ListView to scripted callers by wrapping a ListViewEx and forwarding
' properties and methods to it, with returned items and collections wrapped in this program's own
' types. The constructor links wrapper and control both ways: the control keeps a back-reference
' through its own Attach, and this class's Attach stores the control and passes it to the base
' class. Three control events become queued event objects only when the matching event-code string
' is non-empty, and that string travels with the queued object.
Option Strict On
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports WindowsForms = System.Windows.Forms

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("D9BEB1E6-4CBD-4f06-81F1-6F94999A8939"), Description("Represents a Windows ListView Control")> Public Class ListView
    Inherits Control

    ''' <summary>
    ''' Because the field is WithEvents, assigning it in Attach also hooks OnItemCheck,
    ''' OnSelectedIndexChanged and OnColumnClick, and reassigning it moves those handlers to the new
    ''' control.
    ''' </summary>
    Private WithEvents m_ListView As ListViewEx
    ''' <summary>
    ''' Event-code strings start empty, which keeps the matching handler from queuing anything until
    ''' a caller sets them.
    ''' </summary>
    Private m_SelectedIndexChanged As String = ""
    Private m_ColumnClick As String = ""
    Private m_ColumnClickEventArgs As ColumnClickEventArgs = Nothing
    Private m_ItemCheck As String = ""
    Private m_ItemCheckEventArgs As ItemCheckEventArgs = Nothing

    ''' <summary>
    ''' Creates and attaches a new ListViewEx, linked both ways as in the constructor below.
    ''' </summary>
    Sub New()
        Me.New(New ListViewEx)
    End Sub

    ''' <summary>
    ''' The control gets its back-reference first, then Attach stores it and so wires the event
    ''' handlers. Passing an object that is not a ListViewEx throws, because CType performs a
    ''' checked cast.
    ''' </summary>
    Sub New(ByVal ListView As ListViewEx)
        MyBase.New(Nothing)
        Call ListView.Attach(Me)
        Call Attach(ListView)
    End Sub

    ''' <summary>
    ''' This is Overridable and the constructor calls it, so an override in a subclass runs before
    ''' that subclass's own constructor body.
    ''' </summary>
    <ComVisible(False)> Overridable Function Attach(ByVal ListView As Object) As Object
        m_ListView = CType(ListView, ListViewEx)
        MyBase.Attach(ListView)
    End Function

    ''' <summary>
    ''' Returns the wrapped ListViewEx, giving other wrappers access to the raw control.
    ''' </summary>
    <ComVisible(False)> Function Detach() As Object
        Return m_ListView
    End Function

    Property Activation() As WindowsForms.ItemActivation
        <Description("Gets or sets the type of action the user must take to activate an item.")> Get
            Return m_ListView.Activation
        End Get
        Set(ByVal value As WindowsForms.ItemActivation)
            m_ListView.Activation = value
        End Set
    End Property

    Property Alignment() As WindowsForms.ListViewAlignment
        <Description("Gets or sets the alignment of items in the control.")> Get
            Return m_ListView.Alignment
        End Get
        Set(ByVal value As WindowsForms.ListViewAlignment)
            m_ListView.Alignment = value
        End Set
    End Property

    Property AllowColumnReorder() As Boolean
        <Description("Gets or sets a value indicating whether the user can drag column headers to reorder columns in the control.")> Get
            Return m_ListView.AllowColumnReorder
        End Get
        Set(ByVal value As Boolean)
            m_ListView.AllowColumnReorder = value
        End Set
    End Property

    Property AutoArrange() As Boolean
        <Description("Gets or sets whether icons are automatically kept arranged.")> Get
            Return m_ListView.AutoArrange
        End Get
        Set(ByVal value As Boolean)
            m_ListView.AutoArrange = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the control and then calls OnExit with Nothing; each call needs a matching
    ''' EndUpdate, or the control stays unpainted.
    ''' </summary>
    <Description("Prevents the control from drawing until the EndUpdate method is called.")> Overloads Overrides Sub BeginUpdate()
        Call m_ListView.BeginUpdate()
        Call OnExit(Nothing)
    End Sub

    Property BorderStyle() As WindowsForms.BorderStyle
        <Description("Gets or sets the border style of the list view control.")> Get
            Return m_ListView.BorderStyle
        End Get
        Set(ByVal value As WindowsForms.BorderStyle)
            m_ListView.BorderStyle = value
        End Set
    End Property

    Property CheckBoxes() As Boolean
        <Description("Gets or sets a value indicating whether a check box appears next to each item in the control.")> Get
            Return m_ListView.CheckBoxes
        End Get
        Set(ByVal value As Boolean)
            m_ListView.CheckBoxes = value
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new wrapper over the control's live checked-items collection, so two
    ''' reads give different objects that see the same items.
    ''' </summary>
    ReadOnly Property CheckedItems() As ListViewCheckedItemCollection
        <Description("Gets the currently checked items in the control.")> Get
            Return New ListViewCheckedItemCollection(m_ListView.CheckedItems)
        End Get
    End Property

    ''' <summary>
    ''' The stored string is copied into each queued ColumnClick event; an empty string stops
    ''' queuing.
    ''' </summary>
    Property ColumnClick() As String
        <Description("Gets or sets the code to execute when when the user clicks a column header within the list view control.")> Get
            Return m_ColumnClick
        End Get
        Set(ByVal value As String)
            m_ColumnClick = value
        End Set
    End Property

    ReadOnly Property Columns() As ListViewColumnHeaderCollection
        <Description("Gets the collection of all column headers that appear in the control.")> Get
            Return New ListViewColumnHeaderCollection(m_ListView.Columns)
        End Get
    End Property

    ''' <summary>
    ''' Resumes the painting that BeginUpdate paused, and then calls OnExit with Nothing as
    ''' BeginUpdate does.
    ''' </summary>
    <Description("Resumes drawing of the list view control after drawing is suspended by the BeginUpdate method.")> Overloads Overrides Sub EndUpdate()
        Call m_ListView.EndUpdate()
        Call OnExit(Nothing)
    End Sub

    ''' <summary>
    ''' The zero-based index is passed to the control unchecked, so the control's own range check
    ''' applies.
    ''' </summary>
    <Description("Ensures that the specified item is visible within the control, scrolling the contents of the control if necessary.")> Sub EnsureVisible(ByVal index As Integer)
        Call m_ListView.EnsureVisible(index)
    End Sub

    ReadOnly Property FocusedItem() As ListViewItem
        <Description("Gets the item in the control that currently has focus.")> Get
            ' Checking for Nothing first means callers get Nothing, not a wrapper around Nothing,
            ' when no item has focus.
            If m_ListView.FocusedItem Is Nothing Then
                Return Nothing
            End If
            Return New ListViewItem(m_ListView.FocusedItem)
        End Get
    End Property

    Property FullRowSelect() As Boolean
        <Description("Gets or sets a value indicating whether clicking an item selects all its subitems.")> Get
            Return m_ListView.FullRowSelect
        End Get
        Set(ByVal value As Boolean)
            m_ListView.FullRowSelect = value
        End Set
    End Property

    <Description("Retrieves the item at the specified location.")> Function GetItemAt(ByVal x As Integer, ByVal y As Integer) As ListViewItem
        Dim ListViewItem As WindowsForms.ListViewItem
        ' Coordinates are in the control's client space; a point over no item returns Nothing
        ' rather than an empty wrapper.
        ListViewItem = m_ListView.GetItemAt(x, y)
        If Not ListViewItem Is Nothing Then
            Return New ListViewItem(ListViewItem)
        End If
        Return Nothing
    End Function

    Property GridLines() As Boolean
        <Description("Gets or sets a value indicating whether grid lines appear between the rows and columns containing the items and subitems in the control.")> Get
            Return m_ListView.GridLines
        End Get
        Set(ByVal value As Boolean)
            m_ListView.GridLines = value
        End Set
    End Property

    Property HeaderStyle() As WindowsForms.ColumnHeaderStyle
        <Description("Gets or sets the column header style.")> Get
            Return m_ListView.HeaderStyle
        End Get
        Set(ByVal value As WindowsForms.ColumnHeaderStyle)
            m_ListView.HeaderStyle = value
        End Set
    End Property

    Property HideSelection() As Boolean
        <Description("Gets or sets a value indicating whether the selected item in the control remains highlighted when the control loses focus.")> Get
            Return m_ListView.HideSelection
        End Get
        Set(ByVal value As Boolean)
            m_ListView.HideSelection = value
        End Set
    End Property

    Property HoverSelection() As Boolean
        <Description("Gets or sets a value indicating whether an item is automatically selected when the mouse pointer remains over the item for a few seconds.")> Get
            Return m_ListView.HoverSelection
        End Get
        Set(ByVal value As Boolean)
            m_ListView.HoverSelection = value
        End Set
    End Property

    Property ColumnClickEventArgs() As ColumnClickEventArgs
        <Description("Provides data for the ColumnClick event.")> Get
            Return m_ColumnClickEventArgs
        End Get
        Set(ByVal value As ColumnClickEventArgs)
            m_ColumnClickEventArgs = value
        End Set
    End Property

    Property ItemCheck() As String
        <Description("Gets or sets the code to execute when the check state of an item changes.")> Get
            Return m_ItemCheck
        End Get
        Set(ByVal value As String)
            m_ItemCheck = value
        End Set
    End Property

    Property ItemCheckEventArgs() As ItemCheckEventArgs
        <Description("Provides data for the ItemCheck event.")> Get
            Return m_ItemCheckEventArgs
        End Get
        Set(ByVal value As ItemCheckEventArgs)
            m_ItemCheckEventArgs = value
        End Set
    End Property

    ReadOnly Property Items() As ListViewItemCollection
        <Description("Gets a collection containing all items in the control.")> Get
            Return New ListViewItemCollection(m_ListView.Items)
        End Get
    End Property

    Property LabelEdit() As Boolean
        <Description("Gets or sets a value indicating whether the user can edit the labels of items in the control.")> Get
            Return m_ListView.LabelEdit
        End Get
        Set(ByVal value As Boolean)
            m_ListView.LabelEdit = value
        End Set
    End Property

    Property LabelWrap() As Boolean
        <Description("Gets or sets a value indicating whether item labels wrap when items are displayed in the control as icons.")> Get
            Return m_ListView.LabelWrap
        End Get
        Set(ByVal value As Boolean)
            m_ListView.LabelWrap = value
        End Set
    End Property

    Property LargeImageList() As ImageList
        <Description("Gets or sets the ImageList to use when displaying items as large icons in the control.")> Get
            ' The getter wraps whatever the control holds; the setter unwraps the argument through
            ' Detach, so it must be a wrapper and not Nothing.
            Return New ImageList(m_ListView.LargeImageList)
        End Get
        Set(ByVal value As ImageList)
            m_ListView.LargeImageList = CType(value.Detach, WindowsForms.ImageList)
        End Set
    End Property

    Property MultiSelect() As Boolean
        <Description("Gets or sets a value indicating whether multiple items can be selected.")> Get
            Return m_ListView.MultiSelect
        End Get
        Set(ByVal value As Boolean)
            m_ListView.MultiSelect = value
        End Set
    End Property

    Property Scrollable() As Boolean
        <Description("Gets or sets a value indicating whether a scroll bar is added to the control when there is not enough room to display all items.")> Get
            Return m_ListView.Scrollable
        End Get
        Set(ByVal value As Boolean)
            m_ListView.Scrollable = value
        End Set
    End Property

    ReadOnly Property SelectedItems() As ListViewSelectedItemCollection
        <Description("")> Get
            Return New ListViewSelectedItemCollection(m_ListView.SelectedItems)
        End Get
    End Property

    Property SelectedIndexChanged() As String
        <Description("Gets or sets the code to execute when the index of the selected item in the list view control changes.")> Get
            Return m_SelectedIndexChanged
        End Get
        Set(ByVal value As String)
            m_SelectedIndexChanged = value
        End Set
    End Property

    Property SmallImageList() As ImageList
        <Description("Gets or sets the ImageList to use when displaying items as small icons in the control.")> Get
            ' Unlike LargeImageList, the new wrapper is routed through OnExit and the result is
            ' cast back, so OnExit must return an ImageList or Nothing here, or the cast throws
            ' InvalidCastException.
            Return CType(OnExit(New ImageList(m_ListView.SmallImageList)), ImageList)
        End Get
        Set(ByVal value As ImageList)
            ' Calls OnExit with Nothing after assigning, which the LargeImageList setter does not
            ' do.
            m_ListView.SmallImageList = CType(value.Detach, WindowsForms.ImageList)
            Call OnExit(Nothing)
        End Set
    End Property

    Property Sorting() As WindowsForms.SortOrder
        <Description("Gets or sets the sort order for items in the control.")> Get
            Return m_ListView.Sorting
        End Get
        Set(ByVal value As WindowsForms.SortOrder)
            m_ListView.Sorting = value
        End Set
    End Property

    Property View() As WindowsForms.View
        <Description("Gets or sets how items are displayed in the control.")> Get
            Return m_ListView.View
        End Get
        Set(ByVal value As WindowsForms.View)
            m_ListView.View = value
        End Set
    End Property

    ''' <summary>
    ''' When an ItemCheck code string is set, the change is queued with the old and requested
    ''' states, and e.NewValue is then reset to e.CurrentValue, so the check box does not change at
    ''' this point. The requested state survives only in the queued NewValue. With an empty string,
    ''' WinForms applies the change as usual.
    ''' </summary>
    <ComVisible(False)> Sub OnItemCheck(ByVal sender As Object, ByVal e As WindowsForms.ItemCheckEventArgs) Handles m_ListView.ItemCheck
        If Not m_ItemCheck.Length = 0 Then
            Dim ItemCheckEventArgs As ItemCheckEventArgs
            ItemCheckEventArgs = New ItemCheckEventArgs
            ItemCheckEventArgs.CurrentValue = CType(e.CurrentValue, CheckState)
            ItemCheckEventArgs.Index = e.Index
            ItemCheckEventArgs.NewValue = CType(e.NewValue, CheckState)
            ' The sender is this wrapper, not the raw control, so queued handlers see the scripted
            ' object.
            ItemCheckEventArgs.Sender = Me
            ItemCheckEventArgs.EventString = m_ItemCheck
            Call MessageQueue.Add(ItemCheckEventArgs)
            ' This must come after e.NewValue is read above; in the reverse order the queue would
            ' receive the unchanged state.
            e.NewValue = e.CurrentValue
        End If
    End Sub

    ''' <summary>
    ''' Queues a plain event that holds only the sender and the code string; the selected items have
    ''' to be read from SelectedItems when the event is handled.
    ''' </summary>
    <ComVisible(False)> Sub OnSelectedIndexChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_ListView.SelectedIndexChanged
        If Not m_SelectedIndexChanged.Length = 0 Then
            Dim EventArgs As EventArgs
            EventArgs = New EventArgs
            EventArgs.Sender = Me
            EventArgs.EventString = m_SelectedIndexChanged
            Call MessageQueue.Add(EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Only the zero-based clicked column index is carried over from the WinForms arguments.
    ''' </summary>
    <ComVisible(False)> Sub OnColumnClick(ByVal sender As Object, ByVal e As WindowsForms.ColumnClickEventArgs) Handles m_ListView.ColumnClick
        If Not m_ColumnClick.Length = 0 Then
            Dim ColumnClickEventArgs As ColumnClickEventArgs
            ColumnClickEventArgs = New ColumnClickEventArgs
            ColumnClickEventArgs.Sender = Me
            ColumnClickEventArgs.EventString = m_ColumnClick
            ColumnClickEventArgs.Column = e.Column
            Call MessageQueue.Add(ColumnClickEventArgs)
        End If
    End Sub

End Class
