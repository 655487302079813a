' Wraps a combo box's native item collection, forwarding adds, inserts, removals and indexed
' access to it. Attach stores the collection both here and in the CollectionBase base, so base
' enumeration and these methods see the same items. Add and Insert return the result of
' System.OnExit applied to the item that was added.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Guid("84A303ED-0CF8-4DD6-8DCE-A9362E33A0A7"), _
 Description("Represents the collection of items in a ComboBox."), _
 ProgID(""), ClassInterface(ClassInterfaceType.AutoDual)> _
public class ComboBoxObjectCollection
    Inherits CollectionBase
    
	Public Sub New(ByVal ComboBoxObjectCollection as Global.System.Windows.Forms.ComboBox.ObjectCollection)
		Attach(ComboBoxObjectCollection)
	End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal ComboBoxObjectCollection as Object) as Object
		' The cast requires a ComboBox.ObjectCollection; any other object makes CType throw before
		' the base is attached.
		m_ComboBoxObjectCollection = CType(ComboBoxObjectCollection, Global.System.Windows.Forms.ComboBox.ObjectCollection)
		mybase.Attach(m_ComboBoxObjectCollection)
    End Function

    <ComVisible(False)> _
    Public Function Detach() as Object
		Return m_ComboBoxObjectCollection
    End Function

 	<Description("Adds an item to the list of items for a ComboBox.")> _
	Public Function Add(ByVal item As Object) as Object
		m_ComboBoxObjectCollection.Add(item)
		Return System.OnExit(item)
	End Function

    <Description("Inserts an item into the collection at the specified index.")> _
	Public Function Insert(ByVal index As Integer, ByVal item As Object) as Object
		m_ComboBoxObjectCollection.Insert(index, item)
		Return System.OnExit(item)
	End Function

    <ComVisible(True)> _
 	Default Public Property Item(ByVal index As Integer) As Object
        <Description("Gets or sets the item at the specified index within the collection.")> _
 		Get
			Return m_ComboBoxObjectCollection.Item(index)
 		End Get
		Set(ByVal Value as Object)
			m_ComboBoxObjectCollection.Item(index) = Value
		End Set
 	End Property

    <Description("Removes the specified item from the ComboBox.")> _
	Public Sub Remove(ByVal item as Object)
		' Removes by value: the first item equal to the argument is taken out, and a value not in
		' the list leaves it unchanged.
		m_ComboBoxObjectCollection.Remove(item)
		System.OnExit(Nothing)
    End Sub

	<ComVisible(False)> _
	Public Overrides ReadOnly Property Current() As Object
		Get
			Return m_Enumerator.Current
		End Get
	End Property

	Private m_ComboBoxObjectCollection as Global.System.Windows.Forms.ComboBox.ObjectCollection

End Class
