' Wraps the full item collection of a WinForms ListView so callers add, insert, index, remove and
' enumerate ListViewItem wrappers. Writes unwrap each argument through Detach and then call OnExit
' with Nothing; reads and enumeration return a new wrapper around the same WinForms item each
' time.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports WindowsForms = System.Windows.Forms

<Description("Represents the collection of items in a ListView control."), ProgId(""), Guid("67A268D1-8918-4fc5-BCBD-8C04B85193D4"), ClassInterface(ClassInterfaceType.AutoDual)> Public Class ListViewItemCollection
    Inherits CollectionBase

    Private m_ListViewItemCollection As WindowsForms.ListView.ListViewItemCollection

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal ListViewItemCollection As WindowsForms.ListView.ListViewItemCollection)
        Call Attach(ListViewItemCollection)
    End Sub

    <ComVisible(False)> Function Attach(ByVal ListViewItemCollection As Object) As Object
        m_ListViewItemCollection = CType(ListViewItemCollection, WindowsForms.ListView.ListViewItemCollection)
        MyBase.Attach(m_ListViewItemCollection)
    End Function

    <ComVisible(False)> Function Detach() As Object
        Return m_ListViewItemCollection
    End Function

    <Description("Adds an ListViewItem object to the collection.")> Overloads Function [Add](ByVal item As ListViewItem) As ListViewItem
        ' Under Option Strict Off, the Object returned by Detach is bound at run time to the
        ' WinForms Add overload for a ListViewItem. WinForms refuses an item that already belongs
        ' to a ListView, so only fresh or removed items can be added.
        m_ListViewItemCollection.Add(item.Detach)
        Call OnExit(Nothing)
        Return item
    End Function

    <Description("Inserts an existing ListViewItem into the collection at the specified index.")> Overloads Function Insert(ByVal index As Integer, ByVal item As ListViewItem) As ListViewItem
        ' The index is zero-based; the caller's wrapper is returned and still refers to the
        ' inserted item.
        m_ListViewItemCollection.Insert(index, item.Detach)
        Call OnExit(Nothing)
        Return item
    End Function

    Default Property Item(ByVal index As Integer) As ListViewItem
        <Description("Gets the item at the specified index within the collection.")> Get
            Return New ListViewItem(m_ListViewItemCollection.Item(index))
        End Get
        Set(ByVal Item As ListViewItem)

        End Set
    End Property

    <Description("Removes the specified item from the collection.")> Overloads Sub Remove(ByVal item As ListViewItem)
        ' Matching uses the WinForms item reference, so a wrapper obtained from Item or from
        ' enumeration removes the same entry.
        m_ListViewItemCollection.Remove(CType(item.Detach, WindowsForms.ListViewItem))
        Call OnExit(Nothing)
    End Sub

    <ComVisible(False)> Overrides ReadOnly Property Current() As Object
        Get
            Return New ListViewItem(CType(m_Enumerator.Current, WindowsForms.ListViewItem))
        End Get
    End Property

End Class
