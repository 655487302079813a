' Wraps a System.Drawing.Icon for scripts and converts icons to and from bitmaps, files and
' base-64 text. Every factory method builds a native icon and returns it inside a new Icon through
' the one-argument constructor, leaving the instance it was called on unchanged. The size queries
' read the wrapped icon.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DescriptionAttribute("Represents a Windows icon, which is a small bitmap image used to represent an object. Icons can be thought of as transparent bitmaps, although their size is determined by the system."), _
ClassInterface(ClassInterfaceType.AutoDual), _
ProgId(""), _
Guid("CB99B3BB-5ECA-4265-A49A-E3AE40F5E9A0")> _
Public Class Icon
    Implements [Global].IConnect

    Private m_Icon As Global.System.Drawing.Icon

    ''' <summary>
    ''' With no filename the wrapper holds no icon; such an instance still serves the factory
    ''' methods, none of which read m_Icon.
    ''' </summary>
    Sub New(Optional ByVal filename As String = Nothing)
        If filename Is Nothing Then
            Exit Sub
        End If
        Attach(New Global.System.Drawing.Icon(filename))
    End Sub

    Sub New(ByVal icon As Global.System.Drawing.Icon)
        Attach(icon)
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal obj As Object) As Object Implements [Global].IConnect.Attach
        m_Icon = CType(obj, Global.System.Drawing.Icon)
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object Implements [Global].IConnect.Detach
        Return m_Icon
    End Function

    <DescriptionAttribute("Converts this Icon object to a GDI+ Bitmap object.")> _
    Public Function ToBitmap() As Bitmap
        Return New Bitmap(m_Icon.ToBitmap())
    End Function

    <DescriptionAttribute("Converts the specified string representation of an icon consisting of base 64 digits to an equivalent icon.")> _
    Public Function FromBase64String(ByVal s As String) As Icon
        ' The string is decoded to the raw bytes of an icon file and read through a MemoryStream;
        ' malformed base-64 raises FormatException from Convert.
        Dim bytes As Byte() = Global.System.Convert.FromBase64String(s)
        Dim drawingIcon As Global.System.Drawing.Icon
        Dim memoryStream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream(bytes)
        drawingIcon = New Global.System.Drawing.Icon(memoryStream)
        Return New Icon(drawingIcon)
    End Function

    <DescriptionAttribute("Converts the specified bitmap to an equivalent icon.")> _
    Public Function FromBitmap(ByVal bitmap As Bitmap) As Icon
        Dim drawingBitmap As Global.System.Drawing.Bitmap = CType(bitmap.Detach, Global.System.Drawing.Bitmap)
        ' GetHicon creates a Win32 icon handle from the bitmap, and Icon.FromHandle wraps that
        ' handle as a native icon.
        Dim drawingIcon As Global.System.Drawing.Icon = Global.System.Drawing.Icon.FromHandle(drawingBitmap.GetHicon())
        Return New Icon(drawingIcon)
    End Function

    <DescriptionAttribute("Creates a Icon object from the specified file.")> _
    Public Function FromFile(ByVal filename As String) As Icon
        Return New Icon(New Global.System.Drawing.Icon(filename))
    End Function

    Public ReadOnly Property Height() As Integer
        <DescriptionAttribute("Gets the height of this Icon object.")> _
        Get
            Return m_Icon.Height
        End Get
    End Property

    Public ReadOnly Property Size() As Size
        <DescriptionAttribute("Gets the size of this Icon object.")> _
        Get
            ' Each read builds a new Size wrapper from the native icon's size.
            Return New Size(m_Icon.Size)
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        <DescriptionAttribute("Gets the width of this Icon object.")> _
        Get
            Return m_Icon.Width
        End Get
    End Property

End Class
