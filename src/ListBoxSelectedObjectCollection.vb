' ListBoxSelectedObjectCollection gives COM callers the selected items of a ListBox, not their
' indexes. Clear, Insert and RemoveAt are overridden with empty bodies, so calls to them leave the
' selection as it is. Contains, IndexOf and Item forward to the Windows Forms
' SelectedObjectCollection. For example, with items "a", "b", "c" and with "b" and "c" selected,
' Item(0) is "b", IndexOf("c") is 1, and Contains("a") is False.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("903EE93C-868C-4586-844A-036DEB95CF8D"), Description("Represents the collection of selected items in the ListBox.")> Public Class ListBoxSelectedObjectCollection
  Inherits CollectionBase
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal ListBoxSelectedObjectCollection As Global.System.Windows.Forms.ListBox.SelectedObjectCollection)
    Attach(ListBoxSelectedObjectCollection)
  End Sub
  Private m_ListBoxSelectedObjectCollection As Global.System.Windows.Forms.ListBox.SelectedObjectCollection
  <ComVisible(False)> Public Function Attach(ByVal ListBoxSelectedObjectCollection As Object)
    m_ListBoxSelectedObjectCollection = ListBoxSelectedObjectCollection
    MyBase.Attach(m_ListBoxSelectedObjectCollection)
  End Function
  <ComVisible(False)> Public Function Detach()
    Return m_ListBoxSelectedObjectCollection
  End Function
  '// CollectionBase
  <ComVisible(False)> Public Overrides Sub Clear()
  End Sub

  '// ListBoxSelectedObjectCollection
  <Description("Returns the index within the collection of the specified item.")> Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
    ' Despite its description, this returns True or False, using the inner collection's comparison
    ' of the given value with each selected item.
    Return m_ListBoxSelectedObjectCollection.Contains(value)
  End Function
  <Description("Returns the index within the collection of the specified item.")> Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
    ' The result is a position among the selected items, not in ListBox.Items. In the example, "c"
    ' gives 1, although it is item 2 of the list.
    Return m_ListBoxSelectedObjectCollection.IndexOf(value)
  End Function
  <ComVisible(True)> Public Overloads Default Property Item(ByVal index As Integer) As Object
    <Description("Gets or sets the item at the specified index within the collection.")> Get
      Return m_ListBoxSelectedObjectCollection.Item(index)
    End Get
    Set(ByVal Value As Object)
      ' The assignment goes straight to the inner collection, with no OnExit call.
      m_ListBoxSelectedObjectCollection.Item(index) = Value
    End Set
  End Property
  ''' <summary>
  ''' Does nothing. Items join this collection only by being selected in the list.
  ''' </summary>
  <ComVisible(False)> Public Sub Insert(ByVal index As Integer, ByVal item As Object)
  End Sub
  ''' <summary>
  ''' Does nothing, so the item stays selected.
  ''' </summary>
  <ComVisible(False)> Public Overrides Sub RemoveAt(ByVal index As Integer)
  End Sub
  <ComVisible(False)> Public Overloads Overrides ReadOnly Property Current() As Object
    Get
      ' Reads the enumerator that the CollectionBase base sets up over the attached collection.
      Return m_Enumerator.Current
    End Get
  End Property
End Class
