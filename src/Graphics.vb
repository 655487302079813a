' Lets scripts draw on a GDI+ surface by wrapping one System.Drawing.Graphics and forwarding each
' drawing call to it. Pens, brushes, fonts, images and colors arrive as this library's wrappers
' and are unwrapped with Detach before the native call. Each drawing method then calls
' OnExit(Nothing) after the native call. The drawing methods need a wrapped surface, which the
' one-argument constructor or FromImage provide.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), _
DescriptionAttribute("Encapsulates a GDI+ drawing surface."), _
ProgId(""), _
Guid("5A91B88F-D8E5-4c48-A0A2-9D10C8351BEB")> _
Public Class Graphics

    Private m_Graphics As Global.System.Drawing.Graphics = Nothing

    ''' <summary>
    ''' Only an argument whose exact runtime type is System.Drawing.Graphics is attached; Nothing or
    ''' any other object leaves the wrapper empty without raising.
    ''' </summary>
    Sub New(Optional ByVal p1 As Object = Nothing)
        If p1 Is Nothing Then
            Exit Sub
        End If
        If p1.GetType() Is GetType(Global.System.Drawing.Graphics) Then
            Attach(p1)
        End If
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal Graphics As Object) As Object
        m_Graphics = CType(Graphics, Global.System.Drawing.Graphics)
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object
        Return m_Graphics
    End Function

    <DescriptionAttribute("Clears the entire drawing surface and fills it with the specified background color.")> _
    Public Sub Clear(ByVal color As Color)
        m_Graphics.Clear(color.Detach())
        OnExit(Nothing)
    End Sub

    <DescriptionAttribute("Draws an ellipse defined by a bounding rectangle specified by a pair of coordinates, a height, and a width.")> _
    Public Sub DrawEllipse(ByVal pen As Pen, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single)
        m_Graphics.DrawEllipse(pen.Detach(), x, y, width, height)
        OnExit(Nothing)
    End Sub

    <DescriptionAttribute("Draws the specified Image object at the specified location and with the specified size.")> _
    Public Sub DrawImage(ByVal image As Image, ByVal dx As Single, ByVal dy As Single, ByVal dw As Single, ByVal dh As Single, Optional ByVal sx As Single = 0, Optional ByVal sy As Single = 0, Optional ByVal sw As Single = -1, Optional ByVal sh As Single = -1)
        ' The destination rectangle holds integers, so CInt rounds each value to the nearest
        ' integer, with halves going to the even neighbour: 10.5 becomes 10 and 11.5 becomes 12.
        Dim destRect As Global.System.Drawing.Rectangle
        destRect.X = CInt(dx)
        destRect.Y = CInt(dy)
        destRect.Width = CInt(dw)
        destRect.Height = CInt(dh)
        ' -1 marks "use the whole source", so with the defaults the source rectangle is (0, 0,
        ' image width, image height); a 64x32 image drawn with dw=128 and dh=64 is scaled to
        ' double size.
        If sw = -1 Then
            sw = image.Width
        End If
        If sh = -1 Then
            sh = image.Height
        End If
        ' The source values are read in pixels, so sx, sy, sw and sh are pixel positions within
        ' the image.
        m_Graphics.DrawImage(CType(image.Detach(), Global.System.Drawing.Image), destRect, sx, sy, sw, sh, Global.System.Drawing.GraphicsUnit.Pixel)
        OnExit(Nothing)
    End Sub

    <DescriptionAttribute("Draws a line connecting the two points specified by coordinate pairs.")> _
    Public Sub DrawLine(ByVal pen As Pen, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        m_Graphics.DrawLine(pen.Detach(), x1, y1, x2, y2)
        OnExit(Nothing)
    End Sub

    <DescriptionAttribute("Draws the specified text string at the specified location with the specified Brush and Font objects.")> _
    Public Sub DrawString(ByVal str As String, ByVal font As Font, ByVal brush As Brush, ByVal x As Single, ByVal y As Single)
        ' Font.Detach returns Object, hence the explicit cast to System.Drawing.Font.
        m_Graphics.DrawString(str, CType(font.Detach(), Global.System.Drawing.Font), brush.Detach(), x, y)
        OnExit(Nothing)
    End Sub

    <DescriptionAttribute("Draws a rectangle specified by a coordinate pair, a width, and a height.")> _
    Public Sub DrawRectangle(ByVal pen As Pen, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single)
        m_Graphics.DrawRectangle(pen.Detach(), x, y, width, height)
        OnExit(Nothing)
    End Sub

    <DescriptionAttribute("Fills the interior of a rectangle specified by a pair of coordinates, a width, and a height.")> _
    Public Sub FillRectangle(ByVal brush As Brush, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single)
        m_Graphics.FillRectangle(brush.Detach(), x, y, width, height)
        OnExit(Nothing)
    End Sub

    <DescriptionAttribute("Creates a new Graphics object from the specified Image object.")> _
    Public Function FromImage(ByVal image As Image) As Graphics
        ' m_Graphics is not used; the returned wrapper draws onto the given image rather than onto
        ' this surface.
        Return New Graphics(Global.System.Drawing.Graphics.FromImage(CType(image.Detach(), Global.System.Drawing.Image)))
    End Function

End Class
