' Wraps an ADO.NET DataRow for the outer API. Indexing by ordinal or name returns a DataItem bound
' to that field, while assigning through the indexer writes the row directly. DataRowEx is a
' framework row subclass that carries one extra object through IConnect.
Imports System
Imports System.Data.OleDb
Imports System.ComponentModel

<ComponentModel.Description("Represents a row of data in a DataTable.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("2338F15C-E474-4009-AA4B-01D722EB736B") _
> _
Public Class DataRow


    Private m_DataRow As Global.System.Data.DataRow = Nothing

    Public Sub New(ByVal DataRow As Global.System.Data.DataRow)
        MyBase.New()

        Me.Attach(DataRow)
    End Sub

    <Runtime.InteropServices.ComVisible(False)> _
    Overloads Function Attach(ByVal DataRow As Global.System.Data.DataRow)

        Me.m_DataRow = DataRow

    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Overridable Overloads Function Detach() As Global.System.Data.DataRow

        Return m_DataRow

    End Function

    <ComponentModel.Description("Commits all the changes made to this row since the last time AcceptChanges was called.")> _
    Public Sub AcceptChanges()
        ' Makes the current values the original ones and sets RowState to Unchanged; a row marked
        ' Deleted is removed from its table.
        Me.m_DataRow.AcceptChanges()
    End Sub


    <ComponentModel.Description("")> _
    Default Public Property Item(ByVal index As Object) As Object
        Get
            ' Returns a DataItem rather than the field's value, so a read needs .Value.
            Return New DataItem(Me.m_DataRow, index)

        End Get
        Set(ByVal value As Object)
            Me.m_DataRow.Item(index) = value

        End Set
    End Property
End Class

<Runtime.InteropServices.ComVisible(False)> _
Public Class DataRowEx
    Inherits Global.System.Data.DataRow
    Implements IConnect

    ''' <summary>
    ''' The framework row constructor needs a DataRowBuilder, which only a DataTable supplies when
    ''' it creates rows.
    ''' </summary>
    Public Sub New(ByVal Builder As Global.System.Data.DataRowBuilder)
        MyBase.New(Builder)
    End Sub

    Private m_Object As Object = Nothing
    Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements IConnect.Detach
        Return m_Object

    End Function
End Class
