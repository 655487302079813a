' Wraps a Windows Forms column header for the scripting layer, exposing its index, text, alignment
' and width as pass-through properties. Each constructor ends in Attach, which stores the native
' header that every property reads and writes. A header built here therefore behaves the same as
' one handed in from a ListView. Detach hands that native header back to code that needs the
' framework object.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), _
 ProgID(""), _
Description("Displays a single column header in a ListView control.")> _
Public Class ColumnHeader
    Implements Global.IConnect

    Public Sub New()
        Attach(New Global.System.Windows.Forms.ColumnHeader)
    End Sub
    
    Public Sub New(ByVal ColumnHeader As Global.System.Windows.Forms.ColumnHeader)
        Attach(ColumnHeader)
    End Sub
    
    Public Sub New(ByVal text As String, _
                   ByVal width As Integer, _
                   ByVal alignment As HorizontalAlignment)
        ' The text, width and alignment are set on the native header before it is attached, so the
        ' wrapper starts out fully configured.
        Dim a As New Global.System.Windows.Forms.ColumnHeader
        a.Text = text
        a.Width = width
        a.TextAlign = alignment
        Attach(a)
    End Sub
    
    <ComVisible(False)> _
    Public Function Attach(ByVal ColumnHeader As Object) As Object Implements Global.IConnect.Attach
        ' The cast requires a framework ColumnHeader; any other object makes CType throw.
        m_ColumnHeader = CType(ColumnHeader, Global.System.Windows.Forms.ColumnHeader)
    End Function
    
    <ComVisible(False)> _
    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_ColumnHeader
    End Function
    
    Public ReadOnly Property Index() As Integer
        <Description("Gets the location with the ListView control's ColumnHeaderCollection" & _
                     " of this column.")> _
        Get
            ' The framework reports -1 here while the header is not yet in a ListView's column
            ' collection.
            return m_ColumnHeader.Index
        End Get
    End Property
    
    Public Property Text() As String
        <Description("Gets or sets the text displayed in the column header.")> _
        Get
            return m_ColumnHeader.Text
        End Get
        Set(ByVal Value as String)
            m_ColumnHeader.Text = Value
        End Set
    End Property
    
    Public Property TextAlign() As HorizontalAlignment
        <Description("Gets or sets the horizontal alignment of the text displayed in the Colum" & _
                     "nHeader.")> _
        Get
            return m_ColumnHeader.TextAlign
        End Get
        Set(ByVal Value as HorizontalAlignment)
            m_ColumnHeader.TextAlign = Value
        End Set
    End Property
    
    Public Property Width() As Integer
        <Description("Gets or sets the width of the column.")> _
        Get
            return m_ColumnHeader.Width
        End Get
        Set(ByVal Value as Integer)
            m_ColumnHeader.Width = Value
        End Set
    End Property
    
    Private m_ColumnHeader as Global.System.Windows.Forms.ColumnHeader
    
End Class
