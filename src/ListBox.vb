' ListBox exposes an owner-drawn Windows Forms list to COM callers by wrapping a ListBoxEx and
' forwarding each property and method to it. Item collections are returned as new wrappers on each
' read. SelectedIndexChanged holds a code string rather than a delegate. When the inner control
' raises its event and that string is not empty, an event record with this wrapper as Sender is
' added to MessageQueue for later handling. ListBoxEx paints every item itself, choosing the text
' colour from the item's state and from any ForeColor property on the item.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("1309FBBE-B6DD-416c-B83D-761BD3518D08"), Description("Represents a Windows list box control.")> Public Class ListBox
  Inherits ListControl
  Public Sub New()
    MyBase.New()
    ' The back-reference is set first, so the inner control already points to this wrapper when
    ' the base Attach receives it.
    Dim ListBoxEx As New ListBoxEx
    ListBoxEx.Attach(Me)
    Attach(ListBoxEx)
  End Sub
  ''' <summary>
  ''' Because the field is declared WithEvents, the Handles clause on OnSelectedIndexChanged follows
  ''' whatever control is stored here. Reassigning the field in Attach unhooks the old control's
  ''' event and hooks the new one.
  ''' </summary>
  Private WithEvents m_ListBox As ListBoxEx
  <ComVisible(False)> Public Function Attach(ByVal ListBox As Object)
    MyBase.Attach(ListBox)
    m_ListBox = ListBox
  End Function
  <ComVisible(False)> Public Function Detach()
    Return m_ListBox
  End Function
  '// ListBox
  Public Property BorderStyle() As BorderStyle
    <Description("Indicates the border style for the ListBox.")> Get
      Return m_ListBox.BorderStyle
    End Get
    Set(ByVal Value As BorderStyle)
      m_ListBox.BorderStyle = Value
    End Set
  End Property
  Public Property ColumnWidth() As Integer
    <Description("Gets or sets the width of columns in a multicolumn ListBox.")> Get
      Return m_ListBox.ColumnWidth
    End Get
    Set(ByVal Value As Integer)
      m_ListBox.ColumnWidth = Value
    End Set
  End Property
  <Description("Returns a value indicating whether the specified item is selected.")> Public Function GetSelected(ByVal index As Integer) As Boolean
    Return m_ListBox.GetSelected(index)
  End Function
  Public Property HorizontalExtent() As Integer
    <Description("Gets or sets the width by which the horizontal scroll bar of a ListBox can scroll.")> Get
      Return m_ListBox.HorizontalExtent
    End Get
    Set(ByVal Value As Integer)
      m_ListBox.HorizontalExtent = Value
    End Set
  End Property
  Public Property HorizontalScrollbar() As Boolean
    <Description("Gets or sets a value indicating whether a horizontal scroll bar is displayed in the control.")> Get
      Return m_ListBox.HorizontalScrollbar
    End Get
    Set(ByVal Value As Boolean)
      m_ListBox.HorizontalScrollbar = Value
    End Set
  End Property
  Public Property IntegralHeight() As Boolean
    <Description("Gets or sets a value indicating whether the control should resize to avoid showing partial items.")> Get
      Return m_ListBox.IntegralHeight
    End Get
    Set(ByVal Value As Boolean)
      m_ListBox.IntegralHeight = Value
    End Set
  End Property
  Public Property ItemHeight() As Integer
    <Description("Gets or sets the height of an item in the ListBox.")> Get
      Return m_ListBox.ItemHeight
    End Get
    Set(ByVal Value As Integer)
      m_ListBox.ItemHeight = Value
    End Set
  End Property
  <ComVisible(True)> Public ReadOnly Property Items() As ListBoxObjectCollection
    <Description("Gets the items of the ListBox.")> Get
      ' A new collection wrapper is built on every read, but all of them act on the same inner
      ' Items list.
      Return New ListBoxObjectCollection(m_ListBox.Items)
    End Get
  End Property
  Public Property MultiColumn() As Boolean
    <Description("Gets or sets a value indicating whether the ListBox supports multiple columns.")> Get
      Return m_ListBox.MultiColumn
    End Get
    Set(ByVal Value As Boolean)
      m_ListBox.MultiColumn = Value
    End Set
  End Property
  Public Property ScrollAlwaysVisible() As Boolean
    <Description("Gets or sets a value indicating whether the vertical scroll bar is shown at all times.")> Get
      Return m_ListBox.ScrollAlwaysVisible
    End Get
    Set(ByVal Value As Boolean)
      m_ListBox.ScrollAlwaysVisible = Value
    End Set
  End Property
  Public Property SelectedIndex() As Integer
    <Description("Gets or sets the zero-based index of the currently selected item in a ListBox.")> Get
      Return m_ListBox.SelectedIndex
    End Get
    Set(ByVal Value As Integer)
      ' A change of index here raises the inner SelectedIndexChanged, so it can queue the same
      ' message as a user click does.
      m_ListBox.SelectedIndex = Value
    End Set
  End Property
  ''' <summary>
  ''' An empty string means selection changes queue nothing.
  ''' </summary>
  Private m_SelectedIndexChanged As String = ""
  Public Property SelectedIndexChanged() As String
    <Description("Gets or sets the code to execute when the SelectedIndex property has changed.")> Get
      Return m_SelectedIndexChanged
    End Get
    Set(ByVal Value As String)
      m_SelectedIndexChanged = Value
    End Set
  End Property
  Public ReadOnly Property SelectedIndices() As ListBoxSelectedIndexCollection
    <Description("Gets a collection that contains the zero-based indexes of all currently selected items in the ListBox.")> Get
      Return New ListBoxSelectedIndexCollection(m_ListBox.SelectedIndices)
    End Get
  End Property
  Public Property SelectedItem() As Object
    <Description("Gets or sets the currently selected item in the ListBox.")> Get
      Return m_ListBox.SelectedItem
    End Get
    Set(ByVal Value As Object)
      m_ListBox.SelectedItem = Value
      ' Among this class's setters, only SelectedItem calls OnExit.
      OnExit(Nothing)
    End Set
  End Property
  Public ReadOnly Property SelectedItems() As ListBoxSelectedObjectCollection
    <Description("Gets a collection containing the currently selected items in the ListBox.")> Get
      Return New ListBoxSelectedObjectCollection(m_ListBox.SelectedItems)
    End Get
  End Property
  Public Property SelectionMode() As SelectionMode
    <Description("Gets or sets the method in which items are selected in the ListBox.")> Get
      Return m_ListBox.SelectionMode
    End Get
    Set(ByVal Value As SelectionMode)
      m_ListBox.SelectionMode = Value
    End Set
  End Property
  <Description("Selects or clears the selection for the specified item in a ListBox.")> Public Sub SetSelected(ByVal index As Integer, ByVal value As Boolean)
    m_ListBox.SetSelected(index, value)
  End Sub
  Public Property Sorted() As Boolean
    <Description("Gets or sets a value indicating whether the items in the ListBox are sorted alphabetically.")> Get
      Return m_ListBox.Sorted
    End Get
    Set(ByVal Value As Boolean)
      m_ListBox.Sorted = Value
    End Set
  End Property
  Public Property TopIndex() As Integer
    <Description("Gets or sets the index of the first visible item in the ListBox.")> Get
      Return m_ListBox.TopIndex
    End Get
    Set(ByVal Value As Integer)
      m_ListBox.TopIndex = Value
    End Set
  End Property
  Public Property UseTabStops() As Boolean
    <Description("Gets or sets a value indicating whether the ListBox can recognize and expand tab characters when drawing its strings.")> Get
      Return m_ListBox.UseTabStops
    End Get
    Set(ByVal Value As Boolean)
      m_ListBox.UseTabStops = Value
    End Set
  End Property

  '// ListBoxEx Events
  <ComVisible(False)> Public Sub OnSelectedIndexChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_ListBox.SelectedIndexChanged
    ' With SelectedIndexChanged left at "", the handler returns here and no message is queued.
    If m_SelectedIndexChanged.Length = 0 Then Exit Sub
    ' This is the project's EventArgs, which has Sender and EventString. It is not the
    ' Global.System.EventArgs received as e.
    Dim EventArgs As New EventArgs
    EventArgs.Sender = Me
    EventArgs.EventString = m_SelectedIndexChanged
    MessageQueue.Add(EventArgs)
  End Sub
End Class

<ComVisible(False)> Public Class ListBoxEx
  Inherits Global.System.Windows.Forms.ListBox
  Implements IConnect
  Private m_Object As Object
  ''' <summary>
  ''' Holds the ListBox wrapper that was attached in the ListBox constructor.
  ''' </summary>
  Public Function Attach(ByVal value As Object) Implements IConnect.Attach
    m_Object = value
  End Function
  Public Function Detach() As Object Implements IConnect.Detach
    Return m_Object
  End Function
  Private m_SelectedBackColor As Global.System.Drawing.Color
  Private m_SelectedForeColor As Global.System.Drawing.Color
  Public Sub New()
    ' In fixed owner-draw mode every row has the same height and is painted by DrawItemHandler,
    ' not by the default list drawing.
    DrawMode = Global.System.Windows.Forms.DrawMode.OwnerDrawFixed
    AddHandler DrawItem, AddressOf Me.DrawItemHandler
    AddHandler MeasureItem, AddressOf Me.MeasureItemHandler
    AddHandler Me.FontChanged, AddressOf Me.FontChangedHandler
    ' Row height follows the font, and FontChangedHandler keeps it in step. For example, a font 13
    ' pixels high gives 13-pixel rows.
    ItemHeight = Me.FontHeight
    ' The selection colours are taken once, from the system colours, when the control is built.
    m_SelectedForeColor = Drawing.SystemColors.HighlightText
    m_SelectedBackColor = Drawing.SystemColors.Highlight
  End Sub
  Private Sub FontChangedHandler(ByVal sender As Object, ByVal e As Global.System.EventArgs)
    ItemHeight = Me.FontHeight
  End Sub
  Private Sub MeasureItemHandler(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.MeasureItemEventArgs)
    e.ItemHeight = Me.FontHeight
  End Sub
  Private Sub DrawItemHandler(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.DrawItemEventArgs)

    ' Returning here, before DrawBackground, leaves the area unpainted when there is no item to
    ' draw.
    If e.Index = -1 Then Exit Sub 'WinXP PropGrid first index=-1 ?

    ' The background and focus rectangle are painted before the text, so the text lies on top of
    ' them.
    e.DrawBackground()
    e.DrawFocusRectangle()

    Dim ForeColor As Drawing.Color
    Dim PropertyInfo As Global.System.Reflection.PropertyInfo
    Dim ItemText As String

    Dim ItemType As Global.System.Type = Nothing

    '// Get ItemType of the item
    ItemType = Me.Items(e.Index).GetType
    ForeColor = Me.ForeColor

    Dim TempColor As Color
    ' The text colour is chosen in a fixed order: disabled gives GrayText, then selected gives the
    ' highlight colour, then a non-empty ForeColor on the item, and otherwise the control's
    ' ForeColor. A selected item with a red ForeColor is therefore drawn in HighlightText.
    If (e.State And DrawItemState.Disabled) = DrawItemState.Disabled Then
      ForeColor = Drawing.SystemColors.GrayText
    ElseIf (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
      ForeColor = m_SelectedForeColor
    Else
      Try
        ' Any item type with a public ForeColor property can colour its own row. An exception from
        ' reading or converting that property is swallowed, and the control's colour is kept.
        PropertyInfo = ItemType.GetProperty("ForeColor")
        If Not PropertyInfo Is Nothing Then
          TempColor = PropertyInfo.GetValue(Me.Items(e.Index), Nothing)
          If Not TempColor.IsEmpty Then ForeColor = TempColor.Detach
        End If
      Catch
      End Try
    End If

    '// Get ItemText as the list shows it, through DisplayMember (a bound DataRowView included)
    ItemText = Me.GetItemText(Me.Items(e.Index))

    '// If DisplayMember names a property of the item, read ItemText from it
    PropertyInfo = ItemType.GetProperty(Me.DisplayMember)
    ' A DisplayMember that names a property of the item's type replaces that text. A name the
    ' item type lacks leaves the GetItemText text.
    If Not PropertyInfo Is Nothing Then
      ItemText = CType(PropertyInfo.GetValue(Me.Items(e.Index), Nothing), String)
    End If

    ' A new brush is made for each item and disposed once the item's text is drawn.
    Using brush As New Drawing.SolidBrush(ForeColor)
      ' Text is drawn from the item's top-left corner in the control's Font. TextAlign and similar
      ' settings are not applied.
      e.Graphics.DrawString(ItemText, Me.Font, brush, e.Bounds.X, e.Bounds.Y)
    End Using

  End Sub
End Class
