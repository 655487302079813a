' Wraps three Windows Forms list view types for COM callers: a list view's selected-items
' collection, one subitem, and the subitem collection of an item. Each wrapper holds one framework
' object, set through Attach and handed back by Detach. The collection wrappers also pass that
' object to the CollectionBase Attach, so base enumeration walks the same elements. Elements are
' unwrapped with Detach on the way in and wrapped in a new ListViewItem or ListViewSubItem on the
' way out, so every read yields a fresh wrapper around the same underlying element.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Gives COM access to a list view's selected items: lookup by index, a membership test, and
''' enumeration. Each element comes back as a ListViewItem wrapper.
''' </summary>
<Guid("E1DB320D-2D86-43F8-B3B2-85B6FDE39ACF"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Description("Represents the collection of selected items in a list view control.")> _
Public Class ListViewSelectedItemCollection
  Inherits CollectionBase


  ''' <summary>
  ''' Stays null after the parameterless constructor until Attach runs; Contains and Item both read
  ''' it.
  ''' </summary>
  Private m_SelectedListViewItemCollection As Global.System.Windows.Forms.ListView.SelectedListViewItemCollection

  Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal SelectedListViewItemCollection As Global.System.Windows.Forms.ListView.SelectedListViewItemCollection)
    MyBase.New()
    Attach(SelectedListViewItemCollection)
  End Sub

  ''' <summary>
  ''' The cast accepts only the framework selected-items collection, so any other type throws
  ''' InvalidCastException. The same object is stored here and given to the base class, so that
  ''' enumeration and indexing see identical items.
  ''' </summary>
  <ComVisible(False)> Public Function Attach(ByVal SelectedListViewItemCollection As Object) As Object
    m_SelectedListViewItemCollection = CType(SelectedListViewItemCollection, Global.System.Windows.Forms.ListView.SelectedListViewItemCollection)
    MyBase.Attach(m_SelectedListViewItemCollection)
  End Function

  ''' <summary>
  ''' Returns the stored reference itself, the same object that Attach received.
  ''' </summary>
  <ComVisible(False)> Public Function Detach() As Global.System.Windows.Forms.ListView.SelectedListViewItemCollection
    Return m_SelectedListViewItemCollection
  End Function


  <Description("Determines whether the specified item is located in the collection.")> Public Function Contains(ByVal item As ListViewItem) As Boolean

    ' The wrapper is unwrapped before the lookup, so membership depends on the underlying
    ' framework item, not on wrapper identity: two wrappers around one item both match. A null
    ' item throws here, because Detach is called on it.
    Contains = m_SelectedListViewItemCollection.Contains(item.Detach)

  End Function


  Default Public ReadOnly Property Item(ByVal index As Integer) As ListViewItem
    <Description("Gets the item at the specified index within the collection.")> Get
      ' A new wrapper is built on each read, so reading the same index twice gives two distinct
      ' ListViewItem objects over one item. The framework collection checks the range of index.
      Item = New ListViewItem(m_SelectedListViewItemCollection(index))
    End Get
  End Property


  <ComVisible(False)> Public Overrides Sub RemoveAt(ByVal Index As Integer)


  End Sub

  <ComVisible(False)> Public Overrides ReadOnly Property Current() As Object
    Get
      ' The base enumerator yields raw framework items; each is wrapped here, so enumeration
      ' returns the same kind of object as Item.
      Return New ListViewItem(CType(m_Enumerator.Current, Global.System.Windows.Forms.ListViewItem))
    End Get
  End Property
End Class

''' <summary>
''' Wraps one framework subitem. Getters read from it and setters write straight through, converting
''' Color and Font values between wrapper and framework forms.
''' </summary>
<Guid("EFF72FC4-F2D1-4509-8E0F-A188C52F7693"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Description("Represents a subitem of a ListViewItem.")> _
Public Class ListViewSubItem


  Private m_ListViewSubItem As Global.System.Windows.Forms.ListViewItem.ListViewSubItem


  ''' <summary>
  ''' With no text, an empty framework subitem is attached; otherwise one is created and its Text is
  ''' set before Attach stores it.
  ''' </summary>
  Public Sub New(Optional ByVal text As String = Nothing)
    MyBase.New()

    If text Is Nothing Then
      Attach(New Global.System.Windows.Forms.ListViewItem.ListViewSubItem)
    Else
      Dim subItem As New Global.System.Windows.Forms.ListViewItem.ListViewSubItem
      subItem.Text = text
      Attach(subItem)
    End If

  End Sub

  Public Sub New(ByVal ListViewSubItem As Global.System.Windows.Forms.ListViewItem.ListViewSubItem)
    MyBase.New()
    Attach(ListViewSubItem)
  End Sub

  ''' <summary>
  ''' The cast accepts only a framework subitem. Unlike the collection wrappers, this class has no
  ''' base class to pass the object to.
  ''' </summary>
  <ComVisible(False)> Public Function Attach(ByVal ListViewSubItem As Object) As Object
    m_ListViewSubItem = CType(ListViewSubItem, Global.System.Windows.Forms.ListViewItem.ListViewSubItem)
  End Function

  <ComVisible(False)> Public Function Detach() As Object
    Return m_ListViewSubItem
  End Function


  Public Property BackColor() As Color
    <Description("Gets or sets the background color of the subitem's text.")> Get
      ' Each read builds a new Color wrapper from the framework color.
      Return New Color(m_ListViewSubItem.BackColor)
    End Get
    Set(ByVal Value As Color)
      ' The wrapper is unwrapped before assignment. System.OnExit(Nothing) follows, as in the Text
      ' setter; the ForeColor and Font setters do not make that call.
      m_ListViewSubItem.BackColor = Value.Detach
      System.OnExit(Nothing)
    End Set
  End Property


  Public Property Font() As Font
    <Description("Gets or sets the font of the text displayed by the subitem.")> Get
      Return New Font(m_ListViewSubItem.Font)
    End Get
    Set(ByVal Value As Font)
      ' Font.Detach is typed Object here, so it is cast to the drawing Font; a wrapper holding any
      ' other type throws InvalidCastException.
      m_ListViewSubItem.Font = CType(Value.Detach, Global.System.Drawing.Font)
    End Set
  End Property


  Public Property ForeColor() As Color
    <Description("Gets or sets the foreground color of the subitem's text.")> Get
      Return New Color(m_ListViewSubItem.ForeColor)
    End Get
    Set(ByVal Value As Color)
      m_ListViewSubItem.ForeColor = Value.Detach
    End Set
  End Property


  Public Property Text() As String
    <Description("Gets or sets the text of the subitem.")> Get
      Return m_ListViewSubItem.Text
    End Get
    Set(ByVal Value As String)
      m_ListViewSubItem.Text = Value
      System.OnExit(Nothing)
    End Set
  End Property

End Class


''' <summary>
''' Exposes the subitems of one list view item. Adding and inserting unwrap ListViewSubItem
''' wrappers, and reading wraps the stored framework subitems.
''' </summary>
<Guid("700595D5-B41E-4076-9D31-0D5E43269083"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Description("Represents a collection of ListViewSubItem objects stored in a ListViewItem.")> _
Public Class ListViewSubItemCollection
  Inherits CollectionBase

  Private m_ListViewSubItemCollection As Global.System.Windows.Forms.ListViewItem.ListViewSubItemCollection

  Sub New()
    MyBase.New()
  End Sub


  Public Sub New(ByVal ListViewSubItemCollection As Global.System.Windows.Forms.ListViewItem.ListViewSubItemCollection)
    MyBase.New()
    Attach(ListViewSubItemCollection)
  End Sub

  <ComVisible(False)> Public Function Attach(ByVal ListViewSubItemCollection As Object) As Object
    m_ListViewSubItemCollection = CType(ListViewSubItemCollection, Global.System.Windows.Forms.ListViewItem.ListViewSubItemCollection)
    MyBase.Attach(m_ListViewSubItemCollection)
  End Function

  <ComVisible(False)> Public Function Detach()
    Return m_ListViewSubItemCollection
  End Function


  <Description("Adds an existing subitem to the collection.")> Public Function Add(ByVal item As ListViewSubItem) As ListViewSubItem
    ' Inserting at Count appends: with 3 subitems, the new one lands at index 3. The caller's
    ' wrapper is returned and stays bound to the stored framework subitem.
    m_ListViewSubItemCollection.Insert(m_ListViewSubItemCollection.Count, item.Detach)
    Add = item
  End Function


  <Description("Inserts a subitem into the collection at the specified index.")> Public Function Insert(ByVal index As Integer, ByVal item As ListViewSubItem) As ListViewSubItem
    ' The framework collection validates index; a value equal to Count appends.
    m_ListViewSubItemCollection.Insert(index, item.Detach)
    Insert = item
  End Function


  <Description("Gets or sets the subitem at the specified index within the collection.")> Default Public Property Item(ByVal index As Integer) As ListViewSubItem
    Get
      ' Each read creates a new wrapper around the stored framework subitem.
      Item = New ListViewSubItem(m_ListViewSubItemCollection(index))
    End Get
    Set(ByVal Value As ListViewSubItem)
      ' Only the unwrapped framework subitem is stored at index; the wrapper object itself is not
      ' kept.
      m_ListViewSubItemCollection(index) = Value.Detach

    End Set
  End Property

End Class
