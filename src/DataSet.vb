Imports System
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Data

<ComponentModel.Description("Represents an in-memory cache of data.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("470ECFCF-9A03-41BC-9555-BD162DD6AE9C") _
> _
Public Class DataSet
    Implements IConnect

    ''' <summary>
    ''' Every member dereferences this field, so it must hold a data set before any of them is
    ''' called; attaching Nothing leaves it Nothing.
    ''' </summary>
    Private m_DataSet As Global.System.Data.DataSet = Nothing

    ''' <summary>
    ''' Wraps the given data set, or a new empty one when none is passed, so m_DataSet is set after
    ''' construction.
    ''' </summary>
    Public Sub New(Optional ByVal DataSet As Global.System.Data.DataSet = Nothing)
        ' Exit Sub keeps the caller's data set from being replaced by the new empty one below.
        If Not DataSet Is Nothing Then
            Me.Attach(DataSet)
            Exit Sub
        End If

        Me.Attach(New Global.System.Data.DataSet)
    End Sub

    <Runtime.InteropServices.ComVisible(False)> _
    Function Attach(ByVal DataSet As Object) Implements IConnect.Attach
        ' CType throws InvalidCastException when the argument is not a System.Data.DataSet.
        Me.m_DataSet = CType(DataSet, Global.System.Data.DataSet)

    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Function Detach() As Object Implements IConnect.Detach
        ' Returns the wrapped instance without clearing the field, so the wrapper keeps using the
        ' same data set afterwards.
        Return m_DataSet
    End Function

    <ComponentModel.Description("Gets or sets the name of the current DataSet.")> _
    Public Property DataSetName() As String
        Get
            Return Me.m_DataSet.DataSetName()
        End Get
        Set(ByVal value As String)
            Me.m_DataSet.DataSetName = value
        End Set
    End Property

    <ComponentModel.Description("Gets a value indicating whether the DataSet has changes, including new, deleted, or modified rows.")> _
    Public Function HasChanges() As Boolean
        Return Me.m_DataSet.HasChanges()
    End Function

    <ComponentModel.Description("")> _
    Function ReadXml(ByVal filename As String, Optional ByVal mode As XmlReadMode = XmlReadMode.Auto) As XmlReadMode
        ' Returns the read mode actually used, which can differ from Auto once the reader has
        ' inspected the file.
        Return Me.m_DataSet.ReadXml(filename, mode)
    End Function

    <ComponentModel.Description("Gets the collection of tables contained in the DataSet.")> _
    Public ReadOnly Property Tables() As DataTableCollection
        Get
            Dim _DataTableCollection As DataTableCollection
            If Not Me.m_DataSet.Tables Is Nothing Then
                ' Each read of the property builds a new wrapper object over the underlying table
                ' collection.
                _DataTableCollection = New DataTableCollection(Me.m_DataSet.Tables)

            End If

            Return _DataTableCollection

        End Get

    End Property

    <ComponentModel.Description("Writes the current data, and optionally the schema, for the DataSet to the specified file.")> _
    Sub WriteXml(ByVal filename As String, Optional ByVal mode As XmlWriteMode = XmlWriteMode.IgnoreSchema)
        ' With the IgnoreSchema default only data is written, so a later ReadXml must infer or
        ' already have the schema.
        Me.m_DataSet.WriteXml(filename, mode)
    End Sub
End Class
