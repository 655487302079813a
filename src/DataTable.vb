' Wraps an ADO.NET DataTable for the outer API and implements IConnect, so the grid's DataSource
' and SetDataBinding can unwrap it. Rows, columns and the default view come back as new wrapper
' objects on every read, while Clone, Copy and Select wrap newly made framework objects. Sort
' rebuilds the table's rows in the requested order. DataTableEx is a framework table subclass with
' an IConnect slot.
Imports System
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Data

<ComponentModel.Description("Represents one table of in-memory data.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("DB7C294F-62C7-4351-A445-FDDF91706BDB") _
> _
Public Class DataTable
    Implements IConnect


    Private WithEvents m_DataTable As Global.System.Data.DataTable = Nothing

    Public Sub New(Optional ByVal tableName As String = Nothing)
        MyBase.New()

        Dim _DataTable As Global.System.Data.DataTable
        _DataTable = New Global.System.Data.DataTable

        ' Without a name, the framework table keeps its default TableName.
        If Not tableName Is Nothing Then
            _DataTable.TableName = tableName
        End If

        Me.Attach(_DataTable)
    End Sub


    Public Sub New(ByVal DataTable As Global.System.Data.DataTable)
        MyBase.New()

        Me.Attach(DataTable)
    End Sub


    <Runtime.InteropServices.ComVisible(False)> _
    Function Attach(ByVal DataTable As Object) Implements IConnect.Attach
        Me.m_DataTable = CType(DataTable, Global.System.Data.DataTable)
    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Overridable Function Detach() As Object Implements IConnect.Detach
        Return m_DataTable
    End Function

    Sub AcceptChanges()
        m_DataTable.AcceptChanges()
    End Sub

    Function Clone() As DataTable
        ' Clone copies only the schema, giving an empty table with the same columns and
        ' constraints; Copy also copies the rows.
        Return New DataTable(m_DataTable.Clone)
    End Function

    <ComponentModel.Description("")> _
    Default Public ReadOnly Property Column(ByVal index As Object) As DataColumn
        Get
            Dim _DataColumnInternal As Global.System.Data.DataColumn = Nothing
            ' A number that is not a string is an ordinal and anything else becomes a name, so 2
            ' and 2.0 pick the third column, while "2" looks for a column named 2.
            If IsNumeric(index) AndAlso Not TypeOf index Is String Then
                _DataColumnInternal = Me.m_DataTable.Columns.Item(CInt(index))

            Else
                _DataColumnInternal = Me.m_DataTable.Columns.Item(CStr(index))

            End If
            ' A missing name gives Nothing from the framework, so the result is Nothing; an
            ' ordinal out of range throws instead.
            If TypeOf _DataColumnInternal Is Global.System.Data.DataColumn Then
                Return New DataColumn(_DataColumnInternal)

            End If

            Return Nothing

        End Get
    End Property

    <ComponentModel.Description("Gets the collection of columns that belong to this table.")> _
    Public ReadOnly Property Columns() As DataColumnCollection
        Get
            Return New DataColumnCollection(Me.m_DataTable.Columns)
        End Get
    End Property

    <ComponentModel.Description("Copies both the structure and data for this DataTable.")> _
    Public Function Copy() As DataTable

        Return New DataTable(Me.m_DataTable.Copy())

    End Function

    <ComponentModel.Description("Gets a customized view of the table which may include a filtered view, or a cursor position.")> _
    Public ReadOnly Property DefaultView() As DataView
        Get
            Return New DataView(Me.m_DataTable.DefaultView())
        End Get
    End Property

    <ComponentModel.Description("Creates a new DataRow with the same schema as the table.")> _
    Function NewRow() As DataRow
        ' The new row has the table's schema but stays detached until it is passed to Rows.Add.
        Return New DataRow(Me.m_DataTable.NewRow())
    End Function

    <ComponentModel.Description("Gets the collection of rows that belong to this table.")> _
    Public ReadOnly Property Rows() As DataRowCollection
        Get
            Return New DataRowCollection(m_DataTable.Rows())
        End Get
    End Property

    Function [Select](ByVal filter As String) As Object()

        Dim _DataRow As Global.System.Data.DataRow()
        Dim _i As Integer
        Dim _objectArray() As Object = Nothing


        _DataRow = Me.m_DataTable.Select(filter)

        ' When no row matches, UBound is -1, the loop never runs and Nothing is returned rather
        ' than an empty array; otherwise the array grows by one slot per row.
        For _i = 0 To UBound(_DataRow)
            ReDim Preserve _objectArray(_i)
            _objectArray(_i) = New DataRow(_DataRow(_i))

        Next

        Return _objectArray

    End Function

    <ComponentModel.Description("Under development.")> _
    Sub Sort(ByVal expression As String)
        ' An empty table has nothing to reorder, so the copy and rebuild are skipped.
        If Me.m_DataTable.Rows.Count = 0 Then
            Exit Sub
        End If


        ' The sorted rows are taken from this copy because the live table is about to be cleared.
        Dim _DataTableCopy As Global.System.Data.DataTable = m_DataTable.Copy()
        Dim _DataRow As Global.System.Data.DataRow
        ' Rows marked deleted are taken too, so their pending deletion survives the reorder. The
        ' table is cleared only once the expression has been accepted.
        Dim _DataRowArray() As Global.System.Data.DataRow = _DataTableCopy.Select(Nothing, expression, Global.System.Data.DataViewRowState.CurrentRows Or Global.System.Data.DataViewRowState.Deleted)
        m_DataTable.Clear()
        For Each _DataRow In _DataRowArray
            ' ImportRow keeps each row's values and RowState, so appending the rows in array order
            ' sets the new row order, for example ascending by Name for the expression Name ASC.
            Me.m_DataTable.ImportRow(_DataRow)
        Next

    End Sub

    <ComponentModel.Description("Gets or sets the name of the the DataTable.")> _
    Public Property TableName() As String
        Get
            Return Me.m_DataTable.TableName()
        End Get

        Set(ByVal newVal As String)
            Me.m_DataTable.TableName = newVal

        End Set
    End Property

End Class

<Runtime.InteropServices.ComVisible(False)> _
Public Class DataTableEx
    Inherits Global.System.Data.DataTable
    Implements IConnect

    Private m_Object As Object = Nothing
    ''' <summary>
    ''' The same IConnect slot as DataGridEx: Attach keeps one object and Detach returns it.
    ''' </summary>
    Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements IConnect.Detach
        Return m_Object

    End Function
End Class
