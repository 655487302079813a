' Wraps a System.Drawing.Image for scripts and supplies ImageFormat, which wraps the GDI+ format
' values used when saving. The loading methods inspect what GDI+ returns and give back a Bitmap
' wrapper for bitmaps and a plain Image wrapper for anything else, the same split that ParseType
' makes. Save, Dispose and the size properties all work on m_Image, so an Image created with the
' empty constructor must be attached first. Other wrappers reach the native object through the
' IConnect Attach and Detach pair.
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DescriptionAttribute("An abstract base class that provides functionality for Bitmap, Icon and Metafile descended classes."), _
ProgId(""), _
ClassInterface(ClassInterfaceType.AutoDual), _
Guid("0FF35EA2-BED7-4a99-BCF9-B2F1BB41697B")> _
Public Class Image
  Implements [Global].IConnect

  ''' <summary>
  ''' Friend, so other classes in the assembly can read the native image without going through
  ''' Detach.
  ''' </summary>
  Friend m_Image As Global.System.Drawing.Image

  Sub New()

  End Sub

  Sub New(ByVal image As Global.System.Drawing.Image)
    Attach(image)
  End Sub

  <ComVisibleAttribute(False)> _
  Public Function Attach(ByVal image As Object) As Object Implements [Global].IConnect.Attach
    m_Image = CType(image, Global.System.Drawing.Image)
  End Function

  <ComVisibleAttribute(False)> _
  Public Function Detach() As Object Implements [Global].IConnect.Detach
    Return m_Image
  End Function

  <ComVisibleAttribute(False)> _
  Public Shared Function ParseType(ByVal image As Global.System.Drawing.Image) As Image
    ' Bitmap is checked before the general case because a Bitmap is also an Image; Nothing maps to
    ' Nothing.
    If Not image Is Nothing Then
      If TypeOf image Is Global.System.Drawing.Bitmap Then
        Return New Bitmap(CType(image, Global.System.Drawing.Bitmap))
      End If
      Return New Image(image)
    End If
    Return Nothing
  End Function

  <DescriptionAttribute("Releases all resources used by this Image object.")> _
  Public Sub Dispose()
    m_Image.Dispose()
  End Sub

  <DescriptionAttribute("Creates an Image object from the specified file.")> _
  Public Function FromFile(ByVal filename As String) As Image
    ' Raster files load as System.Drawing.Bitmap and get a Bitmap wrapper; metafiles come back as
    ' another Image subtype and get the plain wrapper.
    Dim drawingImage As Global.System.Drawing.Image = Global.System.Drawing.Image.FromFile(filename)
    If TypeOf drawingImage Is Global.System.Drawing.Bitmap Then
      Return New Bitmap(CType(drawingImage, Global.System.Drawing.Bitmap))
    End If
    Return New Image(drawingImage)
  End Function

  <DescriptionAttribute("Creates an Image object from the specified data stream.")> _
  Public Function FromStream(ByVal stream As Stream) As Image
    ' The argument is a script-side Stream wrapper; casting it to IConnect and calling Detach
    ' yields the native System.IO.Stream that GDI+ reads.
    Dim drawingImage As Global.System.Drawing.Image = Global.System.Drawing.Image.FromStream(CType(CType(stream, [Global].IConnect).Detach, Global.System.IO.Stream))
    If TypeOf drawingImage Is Global.System.Drawing.Bitmap Then
      Return New Bitmap(CType(drawingImage, Global.System.Drawing.Bitmap))
    End If
    Return New Image(drawingImage)
  End Function

  Public ReadOnly Property Height() As Integer
    <DescriptionAttribute("Gets the height of this Image object.")> _
    Get
      Return m_Image.Height
    End Get
  End Property

  Public ReadOnly Property RawFormat() As Object
    <DescriptionAttribute("Gets the height of this Image object.")> _
    Get
      Return m_Image.RawFormat
    End Get
  End Property

  <DescriptionAttribute("Saves this Image object to the specified file in the specified format.")> _
  Public Sub Save(ByVal filename As String, Optional ByVal format As ImageFormat = Nothing)
    ' Without a format the native single-argument Save is used, so Save("a.png") writes with the
    ' image's own RawFormat encoder, or PNG if none exists, whatever the file extension.
    If format Is Nothing Then
      m_Image.Save(filename)
    Else
      m_Image.Save(filename, format.Detach)
    End If
  End Sub

  Public ReadOnly Property Size() As Size
    <DescriptionAttribute("Gets the width and height of this Image object.")> _
    Get
      Return New Size(m_Image.Size)
    End Get
  End Property

  Public ReadOnly Property Width() As Integer
    <DescriptionAttribute("Gets the width of this Image object.")> _
    Get
      Return m_Image.Width
    End Get
  End Property

End Class

<ProgId(""), _
DescriptionAttribute("Specifies the format of the image."), _
ClassInterface(ClassInterfaceType.AutoDual), _
Guid("96A6ACB0-BCC4-473e-957B-36ABF2DD7C7F")> _
Public Class ImageFormat
  ''' <summary>
  ''' An ImageFormat built with no argument wraps nothing and serves only to read the format
  ''' properties below, none of which touch this field.
  ''' </summary>
  Dim m_ImageFormat As Global.System.Drawing.Imaging.ImageFormat

  Sub New(Optional ByVal p1 As Global.System.Drawing.Imaging.ImageFormat = Nothing)
    If p1 Is Nothing Then
      Exit Sub
    End If
    Attach(p1)
  End Sub

  <ComVisibleAttribute(False)> _
  Public Function Attach(ByVal obj As Object) As Object
    m_ImageFormat = CType(obj, Global.System.Drawing.Imaging.ImageFormat)
  End Function

  <ComVisibleAttribute(False)> _
  Public Function Detach() As Global.System.Drawing.Imaging.ImageFormat
    Return m_ImageFormat
  End Function

  ReadOnly Property Bmp() As ImageFormat
    <DescriptionAttribute("Gets the bitmap image format (BMP).")> _
    Get
      ' Each read wraps the shared native Bmp value in a new ImageFormat, from which Save recovers
      ' the GDI+ format through Detach.
      Return New ImageFormat(Global.System.Drawing.Imaging.ImageFormat.Bmp)
    End Get
  End Property

  ReadOnly Property Gif() As ImageFormat
    <DescriptionAttribute("Gets the Graphics Interchange Format (GIF) image format.")> _
    Get
      Return New ImageFormat(Global.System.Drawing.Imaging.ImageFormat.Gif)
    End Get
  End Property

  ReadOnly Property Icon() As ImageFormat
    <DescriptionAttribute("Gets the Windows icon image format.")> _
    Get
      Return New ImageFormat(Global.System.Drawing.Imaging.ImageFormat.Icon)
    End Get
  End Property

  ReadOnly Property Jpeg() As ImageFormat
    <DescriptionAttribute("Gets the Joint Photographic Experts Group (JPEG) image format.")> _
    Get
      Return New ImageFormat(Global.System.Drawing.Imaging.ImageFormat.Jpeg)
    End Get
  End Property

  ReadOnly Property Png() As ImageFormat
    <DescriptionAttribute("Gets the W3C Portable Network Graphics (PNG) image format.")> _
    Get
      Return New ImageFormat(Global.System.Drawing.Imaging.ImageFormat.Png)
    End Get
  End Property

End Class
