' Presents the DataGrid's column-style collection to scripts by wrapping one
' System.Windows.Forms.GridColumnStylesCollection that is also handed to the CollectionBase base.
' Add unwraps a DataGridColumnStyle and returns the native index after passing it through OnExit.
' Item builds a new DataGridColumnStyle wrapper around the native style each time it is read.
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), _
    DescriptionAttribute("Represents a collection of DataGridColumnStyle objects in the DataGrid control."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    Guid("5AA7DFBA-495E-4154-A127-CFD18B2EDFEE")> _
        Public Class GridColumnStylesCollection
        Inherits CollectionBase

        Private m_GridColumnStylesCollection As Global.System.Windows.Forms.GridColumnStylesCollection

        ''' <summary>
        ''' Leaves the wrapper empty; Add and Item need a collection supplied through Attach or the
        ''' other constructor first.
        ''' </summary>
        Sub New()

        End Sub

        Sub New(ByVal GridColumnStylesCollection As Global.System.Windows.Forms.GridColumnStylesCollection)
            Attach(GridColumnStylesCollection)
        End Sub

        <ComVisible(False)> _
        Public Overloads Function Attach(ByVal GridColumnStylesCollection As Object) As Object
            m_GridColumnStylesCollection = CType(GridColumnStylesCollection, Global.System.Windows.Forms.GridColumnStylesCollection)
            MyBase.Attach(m_GridColumnStylesCollection)
        End Function

        <ComVisible(False)> _
        Public Overloads Function Detach() As Object
            Return m_GridColumnStylesCollection
        End Function

        ''' <summary>
        ''' Adds a column style to the collection.
        ''' </summary>
        <DescriptionAttribute("Adds a column style to the collection.")> _
        Public Function Add(ByVal column As DataGridColumnStyle) As Integer
            ' For a collection that already holds 3 styles, the native Add returns 3, and that
            ' value goes through OnExit to the caller.
            Return OnExit(m_GridColumnStylesCollection.Add(column.Detach))
        End Function

        ''' <summary>
        ''' Gets the column style at a specified index.
        ''' </summary>
        <ComVisible(True)> _
        Default Public ReadOnly Property Item(ByVal index As Integer) As DataGridColumnStyle
            <DescriptionAttribute("Gets the column style at a specified index.")> _
            Get
                ' The native indexer is zero-based, and each read wraps the style anew.
                Return New DataGridColumnStyle(m_GridColumnStylesCollection.Item(index))
            End Get
        End Property

    End Class
