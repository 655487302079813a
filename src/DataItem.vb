' Ties one field of an ADO.NET row to the outer API as a row and an index kept together, so the
' field can be read or written through Value. Both are stored as given and looked up again on
' every access, so Value always shows the row's current content.
Imports System
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Data


<ComponentModel.Description("Represents a data item in a DataRow.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("12B1E811-731A-487B-92D2-E525BC2F530A") _
> _
Public Class DataItem


    Private m_DataRow As Global.System.Data.DataRow = Nothing


    ''' <summary>
    ''' Either an ordinal or a column name.
    ''' </summary>
    Private m_Index As Object = Nothing


    Public Sub New()

    End Sub


    Sub New(ByVal row As Global.System.Data.DataRow, ByVal index As Object)
        MyBase.New()

        m_DataRow = row
        m_Index = index

    End Sub


    <ComponentModel.Description(""), Runtime.InteropServices.ComVisible(False)> _
    Public Property DataRow() As Global.System.Data.DataRow
        Get
            Return m_DataRow

        End Get
        Set(ByVal value As Global.System.Data.DataRow)
            m_DataRow = value

        End Set
    End Property


    <ComponentModel.Description("")> _
    Public Property Value() As Object
        Get
            ' A number of any type is read as an ordinal and a String as a column name. A Nothing
            ' index, or any other type, returns Nothing.
            If Not (m_Index Is Nothing) Then
                If IsNumeric(m_Index) AndAlso m_Index.GetType IsNot GetType(String) Then
                    ' CInt rounds halves to the nearest even number, so an index of 1.5 or 2.5
                    ' both read column 2.
                    Return m_DataRow(CInt(m_Index))
                ElseIf m_Index.GetType Is GetType(String) Then
                    Return m_DataRow(CType(m_Index, String))
                End If
            End If

        End Get
        Set(ByVal newValue As Object)
            ' The setter hands the index straight to DataRow.Item, so the overload is picked from
            ' its run-time type, and m_DataRow must be set first.
            m_DataRow.Item(m_Index) = newValue

        End Set
    End Property
End Class
