' ListBoxSelectedIndexCollection gives COM callers a read-only view of a ListBox's selected
' indexes. Clear, Insert and RemoveAt are overridden with empty bodies, so calls to them change
' nothing; the selection is changed through ListBox.SetSelected instead. Contains and IndexOf take
' Object and pass the value on to the inner collection's integer-based members. For example, with
' items a, b, c, d and with b and d selected, the collection holds 1 and 3: Item(1) is 3,
' IndexOf(3) is 1, and Contains(2) is False.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("1FD1CAA3-67D6-447D-8061-5A606BEDAD72"), Description("Represents the collection containing the indexes to the selected items in a ListBox.")> Public Class ListBoxSelectedIndexCollection
  Inherits CollectionBase
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal ListBoxSelectedIndexCollection As Global.System.Windows.Forms.ListBox.SelectedIndexCollection)
    Attach(ListBoxSelectedIndexCollection)
  End Sub
  Private m_ListBoxSelectedIndexCollection As Global.System.Windows.Forms.ListBox.SelectedIndexCollection
  <ComVisible(False)> Public Function Attach(ByVal ListBoxSelectedIndexCollection As Object)
    m_ListBoxSelectedIndexCollection = ListBoxSelectedIndexCollection
    MyBase.Attach(m_ListBoxSelectedIndexCollection)
  End Function
  <ComVisible(False)> Public Function Detach()
    Return m_ListBoxSelectedIndexCollection
  End Function
  '// CollectionBase
  <ComVisible(False)> Public Overrides Sub Clear()
  End Sub

  '// ListBoxSelectedIndexCollection
  <Description("Determines whether the specified index is located within the collection.")> Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
    ' The value is converted to Integer for the inner call. A value that cannot be converted, such
    ' as "x", throws instead of returning False.
    Return m_ListBoxSelectedIndexCollection.Contains(value)
  End Function
  <Description("Returns the index within the collection of the specified index from the ListBoxObjectCollection of the ListBox.")> Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
    Return m_ListBoxSelectedIndexCollection.IndexOf(value)
  End Function
  <ComVisible(True)> Public Default ReadOnly Property Item(ByVal index As Integer) As Integer
    <Description("Gets the index value at the specified index within this collection.")> Get
      ' The index selects a position in the selection, and the result is a position in
      ' ListBox.Items.
      Return m_ListBoxSelectedIndexCollection.Item(index)
    End Get
  End Property
  ''' <summary>
  ''' Does nothing. Indexes are added to this collection only by selecting items in the list.
  ''' </summary>
  <ComVisible(False)> Public Sub Insert(ByVal index As Integer, ByVal item As Object)
  End Sub
  ''' <summary>
  ''' Does nothing, so the item at that index stays selected.
  ''' </summary>
  <ComVisible(False)> Public Overrides Sub RemoveAt(ByVal index As Integer)
  End Sub
  <ComVisible(False)> Public Overloads Overrides ReadOnly Property Current() As Object
    Get
      Return m_Enumerator.Current
    End Get
  End Property
End Class
