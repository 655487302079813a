' Wraps a Visual Basic Collection behind COM-visible classes, and supplies a cancel flag for
' events. CollectionBase forwards each IList member to m_List, which Attach must set before any
' other call. Collection's constructors attach a Microsoft.VisualBasic.Collection and keep a
' second, typed reference to that same object, and they translate its 1-based indexes to 0-based
' ones. Enumeration starts with GetEnumerator, which stores a fresh enumerator and returns a
' shallow copy of the wrapper, so MoveNext, Reset and Current on that copy drive the copy's own
' enumerator.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Provides data for a cancelable event.")> _
<Guid("37EEEFDB-8183-459E-8072-72A63D7EA025")> _
Public Class CancelEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Holds the cancel request; it is False until a handler sets Cancel, and nothing here resets
    ''' it afterwards.
    ''' </summary>
    Private m_Cancel As Boolean = False

    Public Sub New()
        m_Cancel = False
    End Sub

    ''' <summary>
    ''' The class only stores the flag and takes no action on it; whoever raised the event must read
    ''' it back.
    ''' </summary>
    Public Property Cancel() As Boolean
        <Description("Gets or sets a value indicating whether the event should be canceled.")> _
        Get
            Return m_Cancel
        End Get
        Set(ByVal Value As Boolean)
            m_Cancel = Value
        End Set
    End Property
End Class


<Description("Represents an ordered set of items that can be referred to as a unit.")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgIdAttribute("")> _
<Guid("BC8B02B2-B205-4667-AFCA-3F0680678997")> _
Public Class Collection
    Inherits CollectionBase

    ''' <summary>
    ''' Points to the same object the base class holds in m_List, and is used for the Visual Basic
    ''' collection's own Add, Item and Remove, whose rules differ from IList's.
    ''' </summary>
    Dim m_Collection As Microsoft.VisualBasic.Collection

	''' <summary>
	''' Starts with an empty Visual Basic collection, so every forwarded member has a list to work
	''' on.
	''' </summary>
	Public Sub New()
        Attach(New Microsoft.VisualBasic.Collection())
    End Sub
	
    ''' <summary>
    ''' Wraps the given collection without copying it, so changes made through either side are seen
    ''' by the other; passing Nothing leaves both references empty, and later calls then fail.
    ''' </summary>
    Public Sub New(ByVal Collection As Microsoft.VisualBasic.Collection)
        Attach(Collection)
    End Sub

    <ComVisibleAttribute(False)> _
    Public Function Attach(ByVal Collection As Object) As Object
		' The cast throws for anything that is not a Microsoft.VisualBasic.Collection; that type
		' implements IList, so the base Attach accepts the same object.
		m_Collection = CType(Collection, Microsoft.VisualBasic.Collection)
        MyBase.Attach(m_Collection)
    End Function

    <ComVisibleAttribute(False)> _
    Public Function Detach() As Object
        ' Returns the wrapped collection itself, which stays attached.
        Return (m_Collection)
    End Function

    ''' <summary>
    ''' Appends through the Visual Basic collection's Add rather than IList.Add, so an item added to
    ''' an empty collection is read back with Item(0).
    ''' </summary>
    <Description("Adds an item to the collection.")> _
    Function Add(ByVal item As Object) As Integer
        m_Collection.Add(item)
    End Function

    <ComVisible(True)> _
    Default Public Overloads Property Item(ByVal index As Integer) As Object
        <Description("Retieves the item at the specified index within the collection.")> _
        Get
            ' Visual Basic collections count from 1, so the 0-based index is shifted: Item(0)
            ' reads item 1 and Item(2) reads item 3; an index outside 0 to Count-1 makes the
            ' collection throw.
            Return m_Collection.Item(index + 1)
        End Get
        Set(ByVal Value As Object)
        End Set
    End Property

    <Description("Removes the specified item from the collection.")> _
    Sub Remove(ByVal item As Object)
        ' Hands the argument to the Visual Basic collection's Remove, which takes a 1-based
        ' position or a key string, with no index shift here.
        m_Collection.Remove(item)
    End Sub

    <ComVisible(False)> _
    Public Overrides ReadOnly Property Current() As Object
        Get
            ' Meaningful only on the copy returned by GetEnumerator, after MoveNext has returned
            ' True.
            Return (m_Enumerator.Current)
        End Get
    End Property
End Class

<Description("Provides the abstract base class for a strongly typed collection.")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgIdAttribute("")> _
<Guid("2249EC8A-10B4-4D82-850F-71E213B6CE0C")> _
Public Class CollectionBase
    Implements IList       ' List associated with this Collections
    Implements IEnumerator    ' The IEnumerator method is implemented here
    Implements IEnumerable    ' The IEnumerable method is implemented here

	''' <summary>
	''' Set only by Attach; every IList member below dereferences it.
	''' </summary>
	Friend m_List As IList
    ''' <summary>
    ''' Replaced on each GetEnumerator call; copies already returned keep the enumerator they were
    ''' cloned with.
    ''' </summary>
    Friend m_Enumerator As IEnumerator    ' The current IEnumerator object

    <ComVisibleAttribute(False)> _
    Public Sub Attach(ByVal List As Object)
		m_List = CType(List,IList)		
    End Sub

	<ComVisibleAttribute(False)> _
	Overridable Function Add(ByVal value As Object) As Integer Implements IList.Add
		Add = m_List.Add(value)
	End Function

    <Description("Removes all objects from the collection.")> _
    Overridable Sub Clear() Implements IList.Clear
        m_List.Clear()
    End Sub

    <ComVisible(False)> _
    Overridable Sub CopyTo(ByVal array As Global.System.Array, ByVal index As Integer) Implements IList.CopyTo
        m_List.CopyTo(array, index)
    End Sub

    <ComVisible(False)> _
    Overridable Function Contains(ByVal value As Object) As Boolean Implements IList.Contains
        Contains = m_List.Contains(value)
    End Function

    ReadOnly Overridable Property Count() As Integer Implements IList.Count
        <Description("Gets the total number of objects in the collection.")> _
        Get
            Count = m_List.Count
        End Get
    End Property

    <ComVisible(False)> _
    Overridable Function IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
        IndexOf = m_List.IndexOf(value)
    End Function

    <ComVisible(False)> _
    Overridable Sub Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
        m_List.Insert(index, value)
    End Sub

    ReadOnly Overridable Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            IsFixedSize = m_List.IsFixedSize
        End Get
    End Property

    ReadOnly Overridable Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        <Description("Gets a value indicating whether the collection is read-only.")> _
        Get
            IsReadOnly = m_List.IsReadOnly
        End Get
    End Property

    ReadOnly Overridable Property IsSynchronized() As Boolean Implements IList.IsSynchronized
        Get
            ' IList inherits ICollection, so for an attached list this cast succeeds; it only
            ' makes the ICollection member reachable.
            IsSynchronized = DirectCast(m_List, ICollection).IsSynchronized
        End Get
    End Property

    <ComVisible(False)> _
    Overridable Sub Remove(ByVal value As Object) Implements IList.Remove
        m_List.Remove(value)
    End Sub

    <Description("Removes an object, at the specified index location, from the collection.")> _
    Overridable Sub RemoveAt(ByVal Index As Integer) Implements IList.RemoveAt
        m_List.RemoveAt(index)
		System.OnExit(Nothing)	
    End Sub

    ReadOnly Overridable Property SyncRoot() As Object Implements IList.SyncRoot
        Get
            SyncRoot = DirectCast(m_List, ICollection).SyncRoot
        End Get
    End Property

    ' IList: Our Collection is a Read/Write Collection
    Overridable Default Property Item(ByVal index As Integer) As Object Implements IList.Item
        Get
            ' Uses IList.Item with a 0-based index; Collection declares its own Item with the same
            ' signature, so which one runs depends on whether the caller holds a Collection or a
            ' CollectionBase reference.
            Item = m_List.Item(index)
        End Get
        Set(ByVal Value As Object)
            m_List.Item(index) = Value
        End Set
    End Property

    ' This is used to implement the IEnumerable and IEnumerator interfaces
    Overridable Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Each enumeration gets a copy of this object holding a new enumerator, so nested
        ' loops over the same collection keep their own place
        m_Enumerator = m_List.GetEnumerator()
        ' MemberwiseClone is shallow, so every copy shares m_List and enumerates the same live
        ' collection.
        Return MemberwiseClone()
    End Function

    Overridable ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
        End Get
    End Property

    ' IEnumerator: Returns True if there is at least one more element in the collection.
    <ComVisible(False)> _
    Overridable Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        ' Returns False once the end is passed; on an object that never ran GetEnumerator,
        ' m_Enumerator is Nothing and this throws.
        MoveNext = m_Enumerator.MoveNext()
    End Function

    ' IEnumerator: Start over at the start of the collection.
    <ComVisible(False)> _
    Overridable Sub Reset() Implements IEnumerator.Reset
        m_Enumerator.Reset()
    End Sub
End Class
