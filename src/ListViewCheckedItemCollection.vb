' Presents the checked items of a WinForms ListView as a collection of this program's ListViewItem
' wrappers. It stores the live WinForms collection, passes it to the base class in Attach, and
' wraps items on demand for both indexed reads and enumeration, so each access yields a new
' wrapper over the same underlying item.
Option Strict On
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports WindowsForms = System.Windows.Forms

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("B21EC97A-0503-4F7C-9A51-C548F320816A"), Description("Represents the collection of checked items in a list view control.")> Public Class ListViewCheckedItemCollection
    Inherits CollectionBase

    Private m_ListViewCheckedListViewItemCollection As WindowsForms.ListView.CheckedListViewItemCollection

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal ListViewCheckedListViewItemCollection As WindowsForms.ListView.CheckedListViewItemCollection)
        Call Attach(ListViewCheckedListViewItemCollection)
    End Sub

    <ComVisible(False)> Function Attach(ByVal ListViewCheckedListViewItemCollection As Object) As Object
        m_ListViewCheckedListViewItemCollection = CType(ListViewCheckedListViewItemCollection, WindowsForms.ListView.CheckedListViewItemCollection)
        MyBase.Attach(m_ListViewCheckedListViewItemCollection)
    End Function

    <ComVisible(False)> Function Detach() As Object
        Return m_ListViewCheckedListViewItemCollection
    End Function

    Default Property Item(ByVal index As Integer) As ListViewItem
        <Description("Gets the item at the specified index within the collection.")> Get
            ' The index is zero-based within the checked items, not within all items; an index
            ' past the end raises the WinForms collection's exception.
            Return New ListViewItem(m_ListViewCheckedListViewItemCollection.Item(index))
        End Get
        Set(ByVal Item As ListViewItem)

        End Set
    End Property

    <ComVisible(False)> Overrides ReadOnly Property Current() As Object
        Get
            ' Enumeration yields wrappers, so For Each loops see ListViewItem rather than the raw
            ' WinForms type.
            Return New ListViewItem(CType(m_Enumerator.Current, WindowsForms.ListViewItem))
        End Get
    End Property

End Class
