' Exposes an ImageList's image collection to scripts by wrapping one
' System.Windows.Forms.ImageList.ImageCollection, which is also registered with the CollectionBase
' base. Images come in as Image wrappers and are unwrapped with Detach. Images read back through
' Item or through enumeration are wrapped anew on each access.
Imports System.ComponentModel
Imports System.Collections
Imports System.Drawing.Color
Imports System.Runtime.InteropServices


<ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    DescriptionAttribute("Encapsulates the collection of Image objects in an ImageList."), _
    Guid("7190DE3F-BF15-4a58-8BF0-18CE0C9BA916")> _
Public Class ImageCollection : Inherits CollectionBase

    Private m_ImageCollection As Global.System.Windows.Forms.ImageList.ImageCollection

    Sub New()

    End Sub

    Sub New(ByVal ImageCollection As Global.System.Windows.Forms.ImageList.ImageCollection)
        Attach(ImageCollection)
    End Sub

    <ComVisible(False)> _
    Public Overloads Function Attach(ByVal ImageCollection As Object) As Object
        m_ImageCollection = CType(ImageCollection, Global.System.Windows.Forms.ImageList.ImageCollection)
        MyBase.Attach(m_ImageCollection)
    End Function

    <ComVisible(False)> _
    Public Overloads Function Detach() As Object
        Return m_ImageCollection
    End Function

    ''' <summary>
    ''' Adds the specified image to the ImageList, using the specified color to generate the mask.
    ''' </summary>
    <DescriptionAttribute("Adds the specified image to the ImageList, using the specified color to generate the mask.")> _
    Public Function Add(ByVal image As Image, Optional ByVal color As Color = Nothing) As Integer
        ' An omitted color is passed as Color.Empty; otherwise the wrapped color is unwrapped. In
        ' both cases the value returned is the native index of the added image.
        If color Is Nothing Then
            Return m_ImageCollection.Add(image.Detach, Global.System.Drawing.Color.Empty)
        End If
        Return m_ImageCollection.Add(image.Detach, color.Detach)
    End Function

    ''' <summary>
    ''' Adds an image strip to the specified image to the ImageList.
    ''' </summary>
    <DescriptionAttribute("Adds an image strip to the specified image to the ImageList.")> _
    Public Function AddStrip(ByVal image As Image) As Integer
        ' AddStrip cuts the image into tiles of the ImageList's ImageSize, so a 64x16 strip with a
        ' 16x16 ImageSize adds four images.
        Return m_ImageCollection.AddStrip(image.Detach)
    End Function

    ''' <summary>
    ''' Gets an Image in an existing ImageList.
    ''' </summary>
    <DescriptionAttribute("Gets an Image in an existing ImageList.")> _
    Default Public Property Item(ByVal index As Integer) As Image
        Get
            ' The native getter returns a Bitmap built from the stored image, which is why it is
            ' wrapped as Bitmap here.
            Return New Bitmap(m_ImageCollection.Item(index))
        End Get
        Set(ByVal Value As Image)

        End Set
    End Property

    <ComVisible(False)> _
    Public Overrides ReadOnly Property Current() As Object
        Get
            ' During enumeration each element is wrapped as a plain Image, unlike Item, which
            ' wraps it as a Bitmap.
            Return New Image(m_Enumerator.Current)
        End Get
    End Property

End Class
