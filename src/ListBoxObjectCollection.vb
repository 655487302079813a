' ListBoxObjectCollection wraps a Windows Forms ListBox.ObjectCollection for COM callers, and
' ListBox.Items builds a new one on each read. Add and Remove forward to the inner list and then
' call OnExit(Nothing). Insert returns the result of OnExit(item). The Item setter forwards
' without calling OnExit. Enumeration goes through Current, which reads m_Enumerator from the
' CollectionBase base.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("9560B988-FEBE-42eb-974B-AE8A7FF6ADB7"), Description("Represents the collection of items in a ListBox.")> Public Class ListBoxObjectCollection
  Inherits CollectionBase
  ''' <summary>
  ''' An instance made with this constructor has no inner collection until Attach is called, so its
  ''' members cannot be used before then.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal ListBoxObjectCollection As Global.System.Windows.Forms.ListBox.ObjectCollection)
    Attach(ListBoxObjectCollection)
  End Sub
  Private m_ListBoxObjectCollection As Global.System.Windows.Forms.ListBox.ObjectCollection
  <ComVisible(False)> Public Function Attach(ByVal ListBoxObjectCollection As Object)
    m_ListBoxObjectCollection = ListBoxObjectCollection
    MyBase.Attach(m_ListBoxObjectCollection)
  End Function
  <ComVisible(False)> Public Function Detach()
    Return m_ListBoxObjectCollection
  End Function
  '// ListBoxObjectCollection
  <Description("Adds an item to the list of items for a ListBox.")> Public Function Add(ByVal item As Object) As Object
    m_ListBoxObjectCollection.Add(item)
    OnExit(Nothing)
    ' Returns the item that was passed in, not the index that the inner Add reports.
    Return item
  End Function
  <Description("Inserts an item into the list box at the specified index.")> Public Function Insert(ByVal index As Integer, ByVal item As Object) As Object
    m_ListBoxObjectCollection.Insert(index, item)
    ' Unlike Add, this returns whatever OnExit gives back for the item.
    Return OnExit(item)
  End Function
  <ComVisible(True)> Public Default Property Item(ByVal index As Integer) As Object
    <Description("Gets or sets the item at the specified index within the collection.")> Get
      Return m_ListBoxObjectCollection.Item(index)
    End Get
    Set(ByVal Value As Object)
      m_ListBoxObjectCollection.Item(index) = Value
    End Set
  End Property
  <Description("Removes the specified object from the collection.")> Public Sub Remove(ByVal [item] As Object)
    m_ListBoxObjectCollection.Remove(item)
    OnExit(Nothing)
  End Sub
  <ComVisible(False)> Public Overloads Overrides ReadOnly Property Current() As Object
    Get
      ' Valid only while the base class has an enumeration in progress over the attached
      ' collection.
      Return m_Enumerator.Current
    End Get
  End Property
End Class
