' Wraps a ListView's live column-header collection so callers add, insert, read, remove and
' enumerate ColumnHeader wrappers. Changes reach the WinForms collection by unwrapping each
' argument through Detach, while reads and enumeration wrap each WinForms header in a new
' ColumnHeader.
Option Strict On
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports WindowsForms = System.Windows.Forms

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("2FDDB247-76B4-41f6-9753-33803C1D5830"), Description("Represents the collection of column headers in a ListView control.")> Public Class ListViewColumnHeaderCollection
    Inherits CollectionBase

    Private m_ColumnHeaderCollection As WindowsForms.ListView.ColumnHeaderCollection

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal ColumnHeaderCollection As WindowsForms.ListView.ColumnHeaderCollection)
        Call Attach(ColumnHeaderCollection)
    End Sub

    <ComVisible(False)> Function Attach(ByVal ColumnHeaderCollection As Object) As Object
        m_ColumnHeaderCollection = CType(ColumnHeaderCollection, WindowsForms.ListView.ColumnHeaderCollection)
        MyBase.Attach(m_ColumnHeaderCollection)
    End Function

    <ComVisible(False)> Function Detach() As Object
        Return m_ColumnHeaderCollection
    End Function

    <Description("Adds a column header to the collection.")> Overloads Function Add(ByVal column As ColumnHeader) As ColumnHeader
        ' The underlying header is added and the caller's own wrapper is returned, so it stays
        ' usable for a later Remove; column must not be Nothing, because Detach is called on it.
        Call m_ColumnHeaderCollection.Add(CType(column.Detach, WindowsForms.ColumnHeader))
        Return column
    End Function

    <Description("Inserts a column header into the collection at the specified index.")> Overloads Function Insert(ByVal index As Integer, ByVal column As ColumnHeader) As ColumnHeader
        ' The index is zero-based; WinForms accepts values up to the current count, where
        ' inserting acts like Add.
        Call m_ColumnHeaderCollection.Insert(index, CType(column.Detach, WindowsForms.ColumnHeader))
        Return column
    End Function

    <Description("Gets the column header at the specified index within the collection.")> Default Property Item(ByVal index As Integer) As ColumnHeader
        Get
            ' A new wrapper is built on each read, so compare headers by what Detach returns
            ' rather than by wrapper reference.
            Return New ColumnHeader(m_ColumnHeaderCollection.Item(index))
        End Get
        Set(ByVal Item As ColumnHeader)

        End Set
    End Property

    <Description("Removes the specified column header from the collection.")> Overloads Sub Remove(ByVal column As ColumnHeader)
        ' Removal matches the WinForms header that Detach returns, so any wrapper around that same
        ' header removes it.
        Call m_ColumnHeaderCollection.Remove(CType(column.Detach, WindowsForms.ColumnHeader))
    End Sub

    <ComVisible(False)> Overrides ReadOnly Property Current() As Object
        Get
            Return New ColumnHeader(CType(m_Enumerator.Current, WindowsForms.ColumnHeader))
        End Get
    End Property

End Class
