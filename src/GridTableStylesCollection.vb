' Wraps the DataGrid's collection of table styles for scripts, holding one
' System.Windows.Forms.GridTableStylesCollection and also registering it with CollectionBase
' through Attach. Table styles cross the boundary as DataGridTableStyle wrappers: Add unwraps one
' with Detach, and Item builds a new wrapper around the native style at a zero-based index.
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    DescriptionAttribute("Represents a collection of DataGridTableStyle objects in the DataGrid control."), _
    Guid("879A5A0B-6E1E-4d04-B98E-1F2B3916D377")> _
        Public Class GridTableStylesCollection : Inherits CollectionBase

    Private m_GridTableStylesCollection As Global.System.Windows.Forms.GridTableStylesCollection

    ''' <summary>
    ''' Leaves the collection unset; Add and Item depend on Attach having supplied one.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(ByVal GridTableStylesCollection As Global.System.Windows.Forms.GridTableStylesCollection)
        Attach(GridTableStylesCollection)
    End Sub

    <ComVisible(False)> _
    Public Overloads Function Attach(ByVal GridTableStylesCollection As Object) As Object
        m_GridTableStylesCollection = CType(GridTableStylesCollection, Global.System.Windows.Forms.GridTableStylesCollection)
        MyBase.Attach(m_GridTableStylesCollection)
    End Function

    <ComVisible(False)> _
    Public Overloads Function Detach() As Object
        Return m_GridTableStylesCollection
    End Function

    ''' <summary>
    ''' Adds a table style to this collection.
    ''' </summary>
    <DescriptionAttribute("Adds a table style to this collection.")> _
    Public Function Add(ByVal table As DataGridTableStyle) As Integer
        ' Returns whatever OnExit yields for the index that the native Add reports, for example 0
        ' for the first table style added.
        Return OnExit(m_GridTableStylesCollection.Add(table.Detach))
    End Function

    ''' <summary>
    ''' Gets the table style specified by index.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As DataGridTableStyle
        <DescriptionAttribute("Gets the table style specified by index.")> _
        Get
            Return New DataGridTableStyle(m_GridTableStylesCollection.Item(index))
        End Get
    End Property

End Class
