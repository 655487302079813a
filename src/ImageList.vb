''' <summary>
''' Exposes a Windows Forms ImageList to COM callers. It holds one native ImageList, created fresh
''' by the parameterless constructor or supplied to the other one, and forwards each property to it.
''' Size and Color values are wrapped in this library's wrapper types when read and unwrapped with
''' Detach when written. Images returns a new ImageCollection wrapper around the native collection.
''' </summary>
<Global.System.ComponentModel.Description("Provides methods to manage a collection of Image objects.")> _
<Global.System.Runtime.InteropServices.ProgId("")> _
<Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.AutoDual)> _
<Global.System.Runtime.InteropServices.GuidAttribute("388AD462-9588-4f5a-B1F3-7657AC8092F8")> _
Public Class ImageList
  Private m_ImageList As Global.System.Windows.Forms.ImageList
  Public Sub New()
    Me.Attach(New Global.System.Windows.Forms.ImageList())
  End Sub
  Public Sub New(ByVal imagelist As Global.System.Windows.Forms.ImageList)
    Me.Attach(imagelist)
  End Sub
  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Function Attach(ByVal imagelist As Object)
    ' Attach takes Object but stores it in a typed field, so a value that is not an ImageList
    ' fails here with InvalidCastException.
    m_ImageList = imagelist
  End Function
  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Function Detach()
    Return m_ImageList
  End Function

#Region " Begin Properties "

  Public Property ColorDepth() As ColorDepth
    <Global.System.ComponentModel.Description("Gets the color depth of the image list.")> _
    Get
      Return m_ImageList.ColorDepth
    End Get
    Set(ByVal Value As ColorDepth)
      m_ImageList.ColorDepth = Value
    End Set
  End Property

  Public ReadOnly Property Images() As ImageCollection
    <Global.System.ComponentModel.Description("Gets the ImageCollection for this image list. Use Images(index), where index the image index number, to return a specific image from the collection.")> _
    Get
      ' Each read creates a new wrapper around the collection owned by this native ImageList.
      Return New ImageCollection(m_ImageList.Images)
    End Get
  End Property

  Public Property ImageSize() As Size
    <Global.System.ComponentModel.Description("Gets or sets the size of the images in the image list.")> _
    Get
      Return New Size(m_ImageList.ImageSize)
    End Get
    Set(ByVal Value As Size)
      ' Detach unwraps the Size to its native value before it reaches the ImageList.
      m_ImageList.ImageSize = Value.Detach()
    End Set
  End Property

  Public Property TransparentColor() As Color
    <Global.System.ComponentModel.Description("Gets or sets the color to treat as transparent.")> _
    Get
      Return New Color(m_ImageList.TransparentColor)
    End Get
    Set(ByVal Value As Color)
      m_ImageList.TransparentColor = Value.Detach()
    End Set
  End Property


#End Region


End Class
