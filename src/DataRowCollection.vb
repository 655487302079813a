' Exposes an ADO.NET DataRowCollection to the outer API. Rows are unwrapped with Detach on the way
' in and wrapped in a new DataRow on the way out. Enumeration runs through this class's own
' IEnumerator members, which forward to the framework enumerator that GetEnumerator creates. An
' instance made with the parameterless constructor holds no collection until Attach is called.
Imports System
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Collections

''' <summary>
''' Acts as its own enumerator. GetEnumerator returns a copy of this object with a new inner
''' enumerator, so a nested For Each over the same instance keeps the outer loop's position.
''' </summary>
<ComponentModel.Description("Represents a collection of rows for a DataTable.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("CEDAB806-088B-4C96-9706-03018427C462") _
> _
Public Class DataRowCollection
    Implements ICollection
    Implements IEnumerable
    Implements IEnumerator

    Private m_DataRowCollection As Global.System.Data.DataRowCollection
    ''' <summary>
    ''' Set only by GetEnumerator; MoveNext, Current and Reset dereference it, so an enumeration
    ''' must have been started before they are called.
    ''' </summary>
    Private m_Enumerator As IEnumerator

    Public Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal DataRowCollection As Global.System.Data.DataRowCollection)
        MyBase.New()

        Me.Attach(DataRowCollection)
    End Sub

    <Runtime.InteropServices.ComVisible(False)> _
    Overloads Function Attach(ByVal DataRowCollection As Object)

        ' Any object other than a framework DataRowCollection throws InvalidCastException here.
        Me.m_DataRowCollection = CType(DataRowCollection, Global.System.Data.DataRowCollection)

    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Overloads Function Detach() As Global.System.Data.DataRowCollection

        Return m_DataRowCollection

    End Function

    <ComponentModel.Description("Creates and adds the specified DataRow object to the DataRowCollection.")> _
    Function Add(ByVal row As DataRow) As DataRow

        ' The row must come from this table's NewRow and must not be in any table yet, since
        ' ADO.NET rejects a row that already belongs to a table.
        Me.m_DataRowCollection.Add(row.Detach())

        Return row
    End Function

    <ComponentModel.Description("Clears the collection of all rows.")> _
    Sub Clear()

        Me.m_DataRowCollection.Clear()

    End Sub

    <ComponentModel.Description("")> _
    Function InsertAt(ByVal row As DataRow, ByVal index As Integer) As DataRow

        ' As with Add, the framework row is inserted, and an index past the end appends it.
        Me.m_DataRowCollection.InsertAt(row.Detach(), index)
        Return row
    End Function

    <ComponentModel.Description("Removes a DataRow from the collection.")> _
    Sub Remove(ByVal row As DataRow)

        ' Takes the row out at once rather than marking it Deleted, so no pending deletion is left
        ' for AcceptChanges to apply.
        Me.m_DataRowCollection.Remove(row.Detach())

    End Sub

    <ComponentModel.Description("Removes the row at the specified index from the collection.")> _
    Sub RemoveAt(ByVal index As Integer)

        Me.m_DataRowCollection.RemoveAt(index)

    End Sub

    <ComponentModel.Description("Gets the specified DataRow from the collection.")> _
    Default Public Property Item(ByVal index As Integer) As DataRow
        Get
            ' Each read wraps the row in a new DataRow, so two reads of one index give different
            ' wrappers over the same framework row.
            Return New DataRow(Me.m_DataRowCollection.Item(index))

        End Get
        Set(ByVal value As DataRow)
        End Set
    End Property

    <Runtime.InteropServices.ComVisible(False)> _
    Sub CopyTo(ByVal targetArray As Array, ByVal index As Integer) Implements ICollection.CopyTo
    End Sub

    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            Return Me.m_DataRowCollection.Count()

        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return False

        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            Return Nothing

        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

        Me.m_Enumerator = Me.m_DataRowCollection.GetEnumerator()


        ' A copy of this object holds the new enumerator, so nested loops keep their own.
        Return MemberwiseClone()

    End Function

    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
            ' Each read of Current makes a fresh wrapper around the enumerator's current row.
            Return New DataRow(CType(Me.m_Enumerator.Current, Global.System.Data.DataRow))

        End Get
    End Property

    <Runtime.InteropServices.ComVisible(False)> _
    Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        Return m_Enumerator.MoveNext
    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Sub Reset() Implements IEnumerator.Reset
        m_Enumerator.Reset()

    End Sub


End Class
