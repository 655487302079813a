' Wraps the Windows Forms DataGrid, its cell structure and its column and table styles in
' COM-exposed classes whose members forward to one framework object held in a private field, which
' Attach sets and Detach returns. The grid wrapper owns a DataGridEx, and the DataGridEx keeps a
' reference back to that wrapper through IConnect. Wrapper arguments such as Color, DataGridCell
' and data sources are unwrapped through Detach before they reach the framework. Most grid and
' cell setters then call System.OnExit(Nothing). The framework CurrentCellChanged event becomes a
' Kixforms.EventArgs added to System.MessageQueue, carrying an event string set by the caller.
Imports System
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Every member reads or writes the DataGridEx in m_DataGrid, so the field must be set before any
''' member is used; the parameterless constructor makes sure of that.
''' </summary>
<DescriptionAttribute("Displays ADO.NET data in a scrollable grid.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("E5E45A1C-36FA-4234-AA2A-8475F350336E") _
> _
Public Class DataGrid
    Inherits Control


    ''' <summary>
    ''' Declared WithEvents, so OnOnCurrentCellChanged is hooked to whichever grid Attach assigns
    ''' here, and assigning another grid moves the handler with it.
    ''' </summary>
    Friend WithEvents m_DataGrid As DataGridEx = Nothing


    Public Sub New()
        MyBase.New(Nothing)

        ' Attach wires the new grid both to this wrapper and to the base control.
        Me.Attach(New DataGridEx)
    End Sub

    <Runtime.InteropServices.ComVisible(False)> _
    Overloads Function Attach(ByVal DataGrid As Global.System.Windows.Forms.DataGrid)

        ' The argument must really be a DataGridEx: this assignment narrows it to that type, and
        ' the IConnect cast below needs it too, so a plain framework grid throws
        ' InvalidCastException.
        Me.m_DataGrid = DataGrid

        ' Stores this wrapper inside the grid, so code holding only the framework grid can get
        ' back to the wrapper through IConnect.Detach.
        CType(Me.m_DataGrid, IConnect).Attach(Me)

        MyBase.Attach(DataGrid)

    End Function

    ''' <summary>
    ''' Returns the inner DataGridEx itself, so changes made on it show up in this wrapper's
    ''' properties.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)> _
    Overridable Overloads Function Detach()

        Return m_DataGrid

    End Function

    <DescriptionAttribute("")> _
    Public Property AllowSorting() As Boolean
        Get
            Return Me.m_DataGrid.AllowSorting

        End Get
        Set(ByVal value As Boolean)
            Me.m_DataGrid.AllowSorting = value
            ' System.OnExit(Nothing) runs only after the grid has accepted the new value, so an
            ' exception from the grid skips it.
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Gets or sets the color of the non-row area of the grid.")> _
    Public Property BackgroundColor() As Color
        Get
            ' System.Drawing.Color is a structure, so the wrapper is built from a copy; changing
            ' that wrapper leaves the grid unchanged until it is assigned back through this
            ' property.
            Return New Color(Me.m_DataGrid.BackgroundColor)

        End Get
        Set(ByVal value As Color)
            Me.m_DataGrid.BackgroundColor = value.Detach()
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Gets or sets the background color of the caption area.")> _
    Public Property CaptionBackColor() As Color
        Get
            Return New Color(Me.m_DataGrid.CaptionBackColor)

        End Get
        Set(ByVal value As Color)
            Me.m_DataGrid.CaptionBackColor = value.Detach()
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Gets or sets the text of the grid's window caption.")> _
    Public Property CaptionText() As String
        Get
            Return Me.m_DataGrid.CaptionText

        End Get
        Set(ByVal value As String)
            Me.m_DataGrid.CaptionText = value
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Gets or sets a value that indicates whether the grid's caption is visible.")> _
    Public Property CaptionVisible() As Boolean
        Get
            Return Me.m_DataGrid.CaptionVisible

        End Get
        Set(ByVal value As Boolean)
            Me.m_DataGrid.CaptionVisible = value
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Gets or sets which cell has the focus.")> _
    Public Property CurrentCell() As DataGridCell
        Get
            ' The framework DataGridCell is a structure, so this wrapper holds a copy: setting
            ' RowNumber to 3 on the result does not move focus until the cell is assigned back to
            ' CurrentCell.
            Return New DataGridCell(Me.m_DataGrid.CurrentCell)

        End Get
        Set(ByVal value As DataGridCell)
            Me.m_DataGrid.CurrentCell = value.Detach()
            System.OnExit(Nothing)
        End Set
    End Property


    ''' <summary>
    ''' Holds the event string, not a cell, and never touches the grid; the empty default means
    ''' OnOnCurrentCellChanged queues nothing.
    ''' </summary>
    <DescriptionAttribute("Gets or sets which cell has the focus.")> _
    Public Property CurrentCellChanged() As String
        Get
            Return m_CurrentCellChanged

        End Get
        Set(ByVal value As String)
            m_CurrentCellChanged = value
        End Set
    End Property
    Private m_CurrentCellChanged As String = ""

    <DescriptionAttribute("")> _
    Public Property CurrentRowIndex() As Integer
        Get
            Return Me.m_DataGrid.CurrentRowIndex

        End Get
        Set(ByVal value As Integer)
            Me.m_DataGrid.CurrentRowIndex = value
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Gets or sets the specific list in a DataSource for which the DataGrid control displays a grid.")> _
    Public Property DataMember() As String
        Get
            Return Me.m_DataGrid.DataMember

        End Get
        Set(ByVal value As String)
            ' Names the list inside DataSource that the grid shows; SetDataBinding sets both
            ' properties in one call.
            Me.m_DataGrid.DataMember = value
        End Set
    End Property


    <DescriptionAttribute("Gets or sets the data source that the grid is displaying data for.")> _
    Public Property DataSource() As Object
        Get
            ' The setter stored the unwrapped framework object, so what callers get back is
            ' whatever ParseDataSource makes of it.
            Return ParseDataSource(Me.m_DataGrid.DataSource)

        End Get
        Set(ByVal value As Object)
            ' Wrappers such as DataSet and DataTable implement IConnect, so their ADO.NET object is
            ' bound rather than the wrapper, and an error the grid raises while binding it reaches
            ' the caller. Any other value, or Nothing, is bound as given.
            If TypeOf value Is IConnect Then
                Me.m_DataGrid.DataSource = CType(value, IConnect).Detach()
            Else
                Me.m_DataGrid.DataSource = value
            End If
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Gets a Rectangle that specifies the four corners of the selected cell.")> _
    Function GetCurrentCellBounds() As Rectangle

        Return New Rectangle(Me.m_DataGrid.GetCurrentCellBounds())
    End Function


    <DescriptionAttribute("Gets a value indicating whether a specified row is selected.")> _
    Function IsSelected(ByVal row As Integer) As Boolean

        Return Me.m_DataGrid.IsSelected(row)
    End Function


    <DescriptionAttribute("Gets or sets a value indicating whether the grid is in read-only mode.")> _
    Public Property [ReadOnly]() As Boolean
        Get
            Return Me.m_DataGrid.ReadOnly

        End Get
        Set(ByVal value As Boolean)
            Me.m_DataGrid.ReadOnly = value
            System.OnExit(Nothing)
        End Set
    End Property


    <DescriptionAttribute("Sets the DataSource and DataMember properties at run time.")> _
    Function SetDataBinding(ByVal source As Object, Optional ByVal member As String = Nothing) As Object

        ' source must implement IConnect, as the DataTable wrapper does, because its Detach result
        ' is what gets bound; any other object throws InvalidCastException at the cast.
        Me.m_DataGrid.SetDataBinding(CType(source, IConnect).Detach(), member)
        System.OnExit(Nothing)
    End Function


    <DescriptionAttribute("Gets the collection of DataGridTableStyle objects for the grid.")> _
    Public ReadOnly Property TableStyles() As GridTableStylesCollection
        Get
            Return New GridTableStylesCollection(Me.m_DataGrid.TableStyles)

        End Get
    End Property

    <Runtime.InteropServices.ComVisible(False)> _
    Sub OnOnCurrentCellChanged(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs) Handles m_DataGrid.CurrentCellChanged

        ' With an empty event string nothing is queued; otherwise Sender is this wrapper, not the
        ' framework grid that raised the event.
        If m_CurrentCellChanged.Length <> 0 Then
            Dim args As New Kixforms.EventArgs
            args.Sender = Me
            args.EventString = m_CurrentCellChanged

            ' The event is queued rather than acted on here, so it takes effect only when
            ' System.MessageQueue is processed.
            System.MessageQueue.Add(args)
        End If
    End Sub
End Class

    ''' <summary>
    ''' A framework grid subclass that adds one IConnect slot: Attach keeps any object, here the
    ''' owning DataGrid wrapper, and Detach returns it.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)> _
    Public Class DataGridEx
    Inherits Global.System.Windows.Forms.DataGrid
    Implements IConnect


    Private m_Object As Object = Nothing
    Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements IConnect.Detach
        Return m_Object

    End Function
End Class


''' <summary>
''' Holds its framework cell by value, so changes to RowNumber or ColumnNumber affect only this copy
''' until the cell is assigned to DataGrid.CurrentCell.
''' </summary>
<DescriptionAttribute("Identifies a cell in the grid.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("2F17317C-2F4E-40B7-9DFD-4E02C0099D2B") _
> _
Public Class DataGridCell

    Private m_DataGridCell As Global.System.Windows.Forms.DataGridCell

    ''' <summary>
    ''' Omitted arguments arrive as Nothing, which is 0 for Integer, so New DataGridCell() means row
    ''' 0, column 0, and New DataGridCell(2) means row 2, column 0.
    ''' </summary>
    Public Sub New(Optional ByVal RowNumber As Integer = Nothing, Optional ByVal ColumnNumber As Integer = Nothing)
        Me.m_DataGridCell = New Global.System.Windows.Forms.DataGridCell

        Dim _DataGridCell As Global.System.Windows.Forms.DataGridCell = Nothing
        _DataGridCell.RowNumber = RowNumber
        _DataGridCell.ColumnNumber = ColumnNumber
        Me.Attach(_DataGridCell)
    End Sub

    Public Sub New(ByVal DataGridCell As Global.System.Windows.Forms.DataGridCell)
        Me.m_DataGridCell = New Global.System.Windows.Forms.DataGridCell
        Me.Attach(DataGridCell)
    End Sub

    <Runtime.InteropServices.ComVisible(False)> _
    Function Attach(ByVal DataGridCell As Global.System.Windows.Forms.DataGridCell)

        ' Copies the structure in, so later changes to the caller's variable do not reach this
        ' wrapper.
        Me.m_DataGridCell = DataGridCell
    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Overridable Overloads Function Detach() As Global.System.Windows.Forms.DataGridCell

        Return m_DataGridCell

    End Function

    <DescriptionAttribute("Gets or sets the number of a column in the DataGrid control.")> _
    Public Property ColumnNumber() As Integer
        Get
            Return Me.m_DataGridCell.ColumnNumber
        End Get
        Set(ByVal value As Integer)
            Me.m_DataGridCell.ColumnNumber = value
            System.OnExit(Nothing)
        End Set
    End Property

    <DescriptionAttribute("Gets or sets the number of a row in the DataGrid control.")> _
    Public Property RowNumber() As Integer
        Get
            Return Me.m_DataGridCell.RowNumber
        End Get
        Set(ByVal value As Integer)
            Me.m_DataGridCell.RowNumber = value
            System.OnExit(Nothing)
        End Set
    End Property

End Class


''' <summary>
''' The Windows Forms column style is abstract, so the parameterless constructor attaches a text box
''' column, the concrete style a DataGrid makes for a plain data column.
''' </summary>
<DescriptionAttribute("Specifies the appearance and text formatting and behavior of a DataGrid control column. This class is abstract.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("FFC22ABC-DEFC-4121-A51F-E070C90B7584") _
> _
Public Class DataGridColumnStyle
    Inherits Component

    Private m_DataGridColumnStyle As Global.System.Windows.Forms.DataGridColumnStyle

    Public Sub New()
        MyBase.New()
        Me.Attach(New Global.System.Windows.Forms.DataGridTextBoxColumn)
    End Sub

    ''' <summary>
    ''' The given style is wrapped as it is, not copied, so edits here change it wherever it is
    ''' already used, for example in a table style's column collection.
    ''' </summary>
    Public Sub New(ByVal DataGridColumnStyle As Global.System.Windows.Forms.DataGridColumnStyle)
        Me.Attach(DataGridColumnStyle)
    End Sub

    <Runtime.InteropServices.ComVisible(False)> _
    Overloads Function Attach(ByVal DataGridColumnStyle As Object)

        ' Any object that is not a framework column style throws InvalidCastException here;
        ' Nothing gets through the cast, and every property then throws NullReferenceException.
        Me.m_DataGridColumnStyle = CType(DataGridColumnStyle, Global.System.Windows.Forms.DataGridColumnStyle)

        MyBase.Attach(Me.m_DataGridColumnStyle)

    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Overloads Function Detach() As Object

        Return m_DataGridColumnStyle

    End Function

    <DescriptionAttribute("Gets or sets the alignment of text in a column.")> _
    Public Property Alignment() As HorizontalAlignment
        Get
            Return Me.m_DataGridColumnStyle.Alignment

        End Get
        Set(ByVal value As HorizontalAlignment)
            Me.m_DataGridColumnStyle.Alignment = value

        End Set
    End Property

    <DescriptionAttribute("Gets or sets the text of the column header.")> _
    Public Property HeaderText() As String
        Get
            Return Me.m_DataGridColumnStyle.HeaderText

        End Get
        Set(ByVal value As String)
            Me.m_DataGridColumnStyle.HeaderText = value

        End Set
    End Property

    <DescriptionAttribute("Gets or sets the name used to map the column style to a data member.")> _
    Public Property MappingName() As String
        Get
            ' Must match the ColumnName of the data column this style is meant to draw.
            Return Me.m_DataGridColumnStyle.MappingName

        End Get
        Set(ByVal value As String)
            Me.m_DataGridColumnStyle.MappingName = value

        End Set
    End Property

    <DescriptionAttribute("Gets or sets the width of the column.")> _
    Public Property Width() As Integer
        Get
            Return Me.m_DataGridColumnStyle.Width

        End Get
        Set(ByVal value As Integer)
            Me.m_DataGridColumnStyle.Width = value

        End Set
    End Property

End Class


''' <summary>
''' Like the column style, this creates and attaches a new Windows Forms table style, so the
''' wrapper is usable at once.
''' </summary>
<DescriptionAttribute("Represents the table drawn by the DataGrid control at run time.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("26A28E7F-D5D6-42dc-974B-B0375C61B268") _
> _
Public Class DataGridTableStyle
    Inherits Component

    Private m_DataGridTableStyle As Global.System.Windows.Forms.DataGridTableStyle

    Public Sub New()
        MyBase.New()

        Me.Attach(New Global.System.Windows.Forms.DataGridTableStyle)

    End Sub

    Public Sub New(ByVal DataGridTableStyle As Global.System.Windows.Forms.DataGridTableStyle)
        Me.Attach(DataGridTableStyle)
    End Sub

    <Runtime.InteropServices.ComVisible(False)> _
     Overloads Function Attach(ByVal DataGridTableStyle As Object)

        Me.m_DataGridTableStyle = CType(DataGridTableStyle, Global.System.Windows.Forms.DataGridTableStyle)

        MyBase.Attach(Me.m_DataGridTableStyle)

    End Function

    <Runtime.InteropServices.ComVisible(False)> _
    Overloads Function Detach() As Object

        Return m_DataGridTableStyle

    End Function

    <DescriptionAttribute("Gets the collection of columns drawn for this table.")> _
    Public ReadOnly Property GridColumnStyles() As GridColumnStylesCollection
        Get

            ' Each read builds a new wrapper around the table style's column collection, so two
            ' reads never give the same wrapper object.
            Return New GridColumnStylesCollection(Me.m_DataGridTableStyle.GridColumnStyles)

        End Get
    End Property

    <DescriptionAttribute("Gets or sets the name used to map this table to a specific data source.")> _
    Public Property MappingName() As String
        Get
            Return Me.m_DataGridTableStyle.MappingName

        End Get
        Set(ByVal value As String)
            ' Must match the TableName of the list being shown: a style mapped to Orders applies
            ' only when the grid shows a table named Orders.
            Me.m_DataGridTableStyle.MappingName = value

        End Set
    End Property

End Class
