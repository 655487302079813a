' Wraps System.Drawing bitmaps and brushes in COM-visible classes. Each wrapper keeps the
' framework object in a field that Attach sets and Detach returns. Bitmap also passes that object
' to the base Image, so both levels refer to the same bitmap. Bitmap's operations build new
' framework bitmaps from files, rectangles, base 64 text or sizes and return them in fresh
' wrappers, while ToBase64String encodes the attached bitmap back to text.
Imports System
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

'----------------------------------------------------------
' Bitmap				
'----------------------------------------------------------
<Description("Encapsulates a GDI+ bitmap, which consists of the pixel data for a graphics image and its attributes. A Bitmap object is an object used to work with images defined by pixel data. Inherits from Image")> _
<ProgId("")> _
<Guid("C2949A84-3E09-4B12-A120-31D51E3A305B")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class Bitmap
    Inherits Image

    Friend m_Bitmap as Global.System.Drawing.Bitmap
	
    ''' <summary>
    ''' With no filename, the wrapper holds no bitmap until Attach is called; FromBase64String and
    ''' FromSize read no instance state, so they still work on such an empty wrapper.
    ''' </summary>
    Public Sub New(Optional ByVal filename As String = Nothing)
		If filename isnot Nothing Then
			Attach(new Global.System.Drawing.Bitmap(filename))
		End If
	End Sub
	
	Public Sub New(ByVal p1 as Global.System.Drawing.Bitmap)
		Attach(p1)
	End Sub	

    <ComVisible(False)> _
    Public Function Attach(ByVal bitmap As Object) As Object
        ' Anything other than a System.Drawing.Bitmap fails the cast; the same object is also
        ' given to Image, so its members see this bitmap.
        m_Bitmap = CType(Bitmap, Global.System.Drawing.Bitmap)
		MyBase.Attach(m_Bitmap)
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object
        Return m_Bitmap
    End Function


    <Description("Creates a copy of the section of this Bitmap defined with a specified PixelFormat.")> _
    Function Clone(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single) As Bitmap
        ' CType rounds each Single to the nearest Integer, with halves going to the even
        ' neighbour: 2.5 becomes 2 and 3.5 becomes 4; the rectangle must lie inside the bitmap or
        ' the framework Clone throws.
        Dim rect As New Global.System.Drawing.Rectangle(CType(x,Integer), CType(y,Integer), CType(width,Integer), CType(height,Integer))
        Return new Bitmap(m_Bitmap.Clone(rect, Global.System.Drawing.Imaging.PixelFormat.DontCare))
    End Function


    <Description("Converts the specified String representation of a bitmap consisting of base 64 digits to an equivalent bitmap.")> _
    Function FromBase64String(ByVal s As String) As Bitmap
        Dim drawingBitmap As Global.System.Drawing.Bitmap
        Dim bytes As Byte()
        ' Text that is not valid base 64 throws FormatException here, before any bitmap is made.
        bytes = Convert.FromBase64String(s)
        ' The stream is left open, because a GDI+ bitmap read from a stream needs that stream for
        ' as long as the bitmap lives.
        Dim ImageStream As New Global.System.IO.MemoryStream(bytes)
        drawingBitmap = New Global.System.Drawing.Bitmap(ImageStream)
		Return new Bitmap(drawingBitmap)
	End Function

    <Description("Creates a Bitmap object with the specified Size.")> _
    Function FromSize(ByVal Size As Size) As Bitmap
        ' A zero or negative width or height makes the framework constructor throw.
        Return new Bitmap(New Global.System.Drawing.Bitmap(Size.Width, Size.Height))
    End Function

    <Description("Makes the specified color transparent for this Bitmap object.")> _
    Sub MakeTransparent(ByVal transparentColor As Color)
        ' The Color wrapper's Detach supplies the System.Drawing.Color that the framework call
        ' needs.
        m_Bitmap.MakeTransparent(transparentColor.Detach())
    End Sub

    <Description("Converts the Bitmap to a string consisting of base 64 digits.")> _
    Function ToBase64String(Optional ByVal format As ImageFormat = Nothing) As String
        Dim ImageStream As Global.System.IO.MemoryStream
        Dim ImageData As String
        ImageStream = New Global.System.IO.MemoryStream()

        ' Without a format, the bitmap's source format is tried first; a bitmap made in memory,
        ' such as one from FromSize, has no encoder for that format, so Save throws and the catch
        ' writes BMP instead.
        If not format Is Nothing Then
            m_Bitmap.Save(ImageStream, format.Detach())
        Else
            Try
                m_Bitmap.Save(ImageStream, m_Bitmap.RawFormat)
            Catch
                m_Bitmap.Save(ImageStream, Global.System.Drawing.Imaging.ImageFormat.Bmp)
            End Try
        End If
        ' ToArray copies the whole buffer whatever the stream position is, so no rewind is needed
        ' before encoding.
        ImageData = Convert.ToBase64String(ImageStream.ToArray())
        ImageStream.Close()
        ImageStream = Nothing
        Return ImageData
    End Function
End Class

<Description("Classes derived from this abstract base class define objects used to fill the interiors of graphical shapes such as rectangles, ellipses, pies, polygons, and paths.")> _
<ProgId("")> _
<Guid("149A20CF-8AFE-4F72-A44A-1E7E93C8A2C9")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class Brush
    Private m_Brush As Global.System.Drawing.Brush
    <ComVisible(False)> _
    Public Function Attach(ByVal Brush As Object) As Object
        ' Brush has no base wrapper, so the object is kept only here; an argument that is not a
        ' Brush fails the cast.
        m_Brush = CType(Brush, Global.System.Drawing.Brush)
    End Function
    <ComVisible(False)> _
    Public Function Detach() As Global.System.Drawing.Brush
        ' Typed return, so callers can pass the result to framework drawing calls without a cast.
        Return m_Brush
    End Function
End Class	
