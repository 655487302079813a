' Wraps a System.Data DataColumn and a DataColumnCollection so callers work with this library's
' DataColumn and DataTable types. Each wrapper holds one underlying object, set by Attach and
' returned by Detach, and the collection uses Detach when adding or removing columns. Reads that
' return a column or a table build a new wrapper each time. The collection is also its own
' enumerator: GetEnumerator stores a fresh underlying enumerator and returns a shallow copy, and
' Current wraps each column as it is reached.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<Global.System.Runtime.InteropServices.Guid("761C9112-357C-4424-B509-3CE3C9FC79F8"), ProgId(""), Description("Represents the schema of a column in a DataTable."), ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class DataColumn

    Private WithEvents m_DataColumn As Global.System.Data.DataColumn = Nothing

    ''' <summary>
    ''' Both arguments are optional. Anything left out keeps the value the new System.Data column
    ''' starts with.
    ''' </summary>
    Sub New(Optional ByVal ColumnName As String = Nothing, Optional ByVal DataType As String = Nothing)

        Dim l_DataColumn As New Global.System.Data.DataColumn

        If ColumnName Is Nothing = False Then l_DataColumn.ColumnName = ColumnName
        ' The type lookup here ignores case and throws when no type matches. For example,
        ' "system.int32" resolves to System.Int32, while a misspelt name stops construction with
        ' an exception.
        If DataType Is Nothing = False Then l_DataColumn.DataType = Global.System.Type.GetType(DataType, True, True)

        Attach(l_DataColumn)

    End Sub

    Sub New(ByVal DataColumn As Global.System.Data.DataColumn)

        Attach(DataColumn)

    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal DataColumn As Global.System.Data.DataColumn)

        m_DataColumn = DataColumn

    End Function

    <ComVisible(False)> _
    Public Overridable Function Detach()

        Return m_DataColumn

    End Function

    Public Property AutoIncrement() As Boolean
        <Description("Gets or sets a value indicating whether the column automatically increments the value of the column for new rows added to the table.")> _
        Get

            Return m_DataColumn.AutoIncrement

        End Get
        Set(ByVal value As Boolean)

            m_DataColumn.AutoIncrement = value

        End Set
    End Property

    Public Property ColumnName() As String
        <Description("Gets or sets the name of the column in the DataColumnCollection.")> _
        Get

            Return m_DataColumn.ColumnName

        End Get
        Set(ByVal value As String)

            m_DataColumn.ColumnName = value

        End Set
    End Property

    Public Property Caption() As String
        <Description("Gets or sets the caption for the column.")> _
        Get

            Return m_DataColumn.Caption

        End Get
        Set(ByVal value As String)

            m_DataColumn.Caption = value

        End Set
    End Property

    Public Property DataType() As String
        <Description("Gets or sets the type of data stored in the column.")> _
        Get

            ' Returns the full type name, such as System.Int32, which the setter below accepts
            ' back unchanged.
            Return m_DataColumn.DataType.ToString

        End Get
        Set(ByVal value As String)

            ' Unlike the constructor, this one-argument lookup is case-sensitive and returns
            ' Nothing instead of throwing when no type matches. So "system.int32" does not resolve
            ' here, though it does in the constructor.
            m_DataColumn.DataType = Global.System.Type.GetType(value)

        End Set
    End Property

    Public Property DefaultValue() As Object
        <Description("Gets or sets the default value for the column when creating new rows.")> _
        Get

            Return m_DataColumn.DefaultValue

        End Get
        Set(ByVal value As Object)

            m_DataColumn.DefaultValue = value

        End Set
    End Property

    Public ReadOnly Property Ordinal() As Integer
        <Description("Gets the position of the column in the DataColumnCollection collection.")> _
        Get

            Return m_DataColumn.Ordinal

        End Get
    End Property

    Public Property [ReadOnly]() As Boolean
        <Description("Gets or sets a value indicating whether the column allows changes once a row has been added to the table.")> _
        Get

            Return m_DataColumn.ReadOnly

        End Get
        Set(ByVal value As Boolean)

            m_DataColumn.ReadOnly = value

        End Set
    End Property

    Public ReadOnly Property Table() As DataTable
        <Description("Gets the DataTable to which the column belongs to.")> _
        Get

            ' Builds a new wrapper around the owning table on every read. A column not yet added
            ' to any table gives a wrapper built from Nothing.
            Return New DataTable(m_DataColumn.Table)

        End Get
    End Property

End Class

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Global.System.Runtime.InteropServices.Guid("337C7985-D5CD-4453-BBC9-A66FDF7353B2"), Description("Represents a collection of DataColumn objects for a DataTable.")> _
Public Class DataColumnCollection
    Implements ICollection, IEnumerable, IEnumerator

    Private m_DataColumnCollection As Global.System.Data.DataColumnCollection
    ''' <summary>
    ''' Holds the most recent enumerator. Every GetEnumerator call replaces it, including on the
    ''' original object, so that object's own MoveNext and Current follow whichever loop started
    ''' last.
    ''' </summary>
    Private m_Enumerator As IEnumerator

    Sub New()

    End Sub

    Sub New(ByVal DataColumnCollection As Global.System.Data.DataColumnCollection)

        Attach(DataColumnCollection)

    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal DataColumnCollection)

        m_DataColumnCollection = DataColumnCollection

    End Function

    <ComVisible(False)> _
    Public Function Detach() As Global.System.Data.DataColumnCollection

        Return m_DataColumnCollection

    End Function

    <Description("Creates and adds a DataColumn object with the specified name to the DataColumnCollection.")> _
    Public Function AddItem(ByVal name As String) As DataColumn

        ' Lets System.Data create and name the column, wraps the new column, and returns whatever
        ' OnExit gives back for that wrapper.
        Return OnExit(New DataColumn(m_DataColumnCollection.Add(name)))

    End Function

    <Description("Creates and adds the specified DataColumn object to the DataColumnCollection.")> _
    Public Function Add(ByVal item As DataColumn) As DataColumn

        ' Stores the unwrapped column and then returns the caller's own wrapper rather than a new
        ' one. OnExit receives Nothing on this path.
        m_DataColumnCollection.Add(item.Detach)

        OnExit(Nothing)

        Return item

    End Function

    <Description("Clears the collection of any columns.")> _
    Public Sub Clear()

        m_DataColumnCollection.Clear()

    End Sub

    <Description("Removes a DataColumn object from the collection.")> _
    Public Sub Remove(ByVal DataColumn As DataColumn)

        m_DataColumnCollection.Remove(DataColumn.Detach)

    End Sub

    <Description("Removes the column at the specified index from the collection.")> _
    Public Sub RemoveAt(ByVal index As Integer)

        m_DataColumnCollection.RemoveAt(index)

    End Sub

    Public Property Item(ByVal Index As Integer) As DataColumn
        <Description("Gets the specified DataColumn from the collection.")> _
        Get

            ' Each read creates a new wrapper around the same underlying column, so two reads give
            ' distinct objects that share the column's state.
            Return New DataColumn(m_DataColumnCollection.Item(Index))

        End Get
        Set(ByVal value As DataColumn)

        End Set
    End Property

    <ComVisible(False)> _
    Public Sub CopyTo(ByVal array As Global.System.Array, ByVal index As Integer) Implements ICollection.CopyTo

    End Sub

    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        <Description("Gets the total number of columns in a collection.")> _
        Get

            Return m_DataColumnCollection.Count

        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get

        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get

        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

        ' Each For Each gets its own copy of this object holding a new enumerator, so a nested
        ' loop over the same collection leaves the outer one in place.
        m_Enumerator = m_DataColumnCollection.GetEnumerator

        Return MemberwiseClone()

    End Function

    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get

            ' The cast requires every enumerated item to be a System.Data DataColumn, and each
            ' step yields a new wrapper.
            Return New DataColumn(CType(m_Enumerator.Current, Global.System.Data.DataColumn))

        End Get
    End Property

    <ComVisible(False)> _
    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext

        ' Returns False once the last column has been passed, which ends a For Each loop.
        Return m_Enumerator.MoveNext

    End Function

    <ComVisible(False)> _
    Public Sub Reset() Implements IEnumerator.Reset

        m_Enumerator.Reset()

    End Sub

End Class
