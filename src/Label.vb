' Label exposes a Windows Forms label to COM callers by wrapping a LabelEx, which is a Windows
' Forms Label subclass. The constructor creates the LabelEx, and Attach links the two in both
' directions. The wrapper keeps the LabelEx for forwarding, and the LabelEx keeps the wrapper for
' its own Detach. Every property forwards to the inner label, and every setter then calls
' OnExit(Nothing). Image and ImageList values cross the boundary as wrappers: getters wrap the
' inner object, and setters unwrap the value with Detach.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("3DA34609-BFBC-4ddf-84A2-990C4430DE78"), Description("Represents a Windows Label control.")> Public  Class Label
  Inherits Control
  Public Sub New()
    MyBase.New()
    Attach(New LabelEx)
  End Sub
  Private m_Label As LabelEx
  ''' <summary>
  ''' The steps run in a fixed order: the base Control is handed the control first, then it is
  ''' stored as a LabelEx, then it receives this wrapper back. An argument that is not a LabelEx
  ''' fails the conversion at the assignment, after the base has already taken it.
  ''' </summary>
  <ComVisible(False)> Public Function Attach(ByVal LabelEx As Object)
    MyBase.Attach(LabelEx)
    m_Label = LabelEx
    m_Label.Attach(Me)
  End Function
  ''' <summary>
  ''' Returns the inner LabelEx rather than this wrapper. LabelEx.Detach goes the other way and
  ''' returns the wrapper.
  ''' </summary>
  <ComVisible(False)> Public Function Detach()
    Return m_Label
  End Function

  '// Control
  Public Property AutoSize() As Boolean
    <Description("Gets or sets a value indicating whether the control is automatically resized to display its entire contents.")> Get
      Return m_Label.AutoSize
    End Get
    Set(ByVal Value As Boolean)
      m_Label.AutoSize = Value
      OnExit(Nothing)
    End Set
  End Property
  Public Property BorderStyle() As BorderStyle
    <Description("Indicates the border style for the control.")> Get
      Return m_Label.BorderStyle
    End Get
    Set(ByVal Value As BorderStyle)
      m_Label.BorderStyle = Value
      OnExit(Nothing)
    End Set
  End Property
  Public Property Image() As Image
    <Description("Gets or sets the image that is displayed on a Label.")> Get
      Return ParseImage(m_Label.Image)
    End Get
    Set(ByVal Value As Image)
      ' Value must be a wrapper object, because only the image it holds, taken by Detach, is
      ' stored on the inner label.
      m_Label.Image = Value.Detach
      OnExit(Nothing)
    End Set
  End Property
  Public Property ImageAlign() As ContentAlignment
    <Description("Gets or sets the alignment of an image that is displayed in the control.")> Get
      Return m_Label.ImageAlign
    End Get
    Set(ByVal Value As ContentAlignment)
      m_Label.ImageAlign = Value
      OnExit(Nothing)
    End Set
  End Property
  Public Property ImageIndex() As Integer
    <Description("Gets or sets the index value of the image displayed on the Label.")> Get
      Return m_Label.ImageIndex
    End Get
    Set(ByVal Value As Integer)
      m_Label.ImageIndex = Value
      OnExit(Nothing)
    End Set
  End Property
  Public Property ImageList() As ImageList
    <Description("Gets or sets the ImageList that contains the images to display in the Label control.")> Get
      ' Each read builds a new ImageList wrapper around the same inner list, so two reads give
      ' distinct wrapper objects that share one list.
      Return New ImageList(m_Label.ImageList)
    End Get
    Set(ByVal Value As ImageList)
      ' As with Image, the wrapper is unwrapped with Detach, so Value must not be Nothing.
      m_Label.ImageList = Value.Detach
      OnExit(Nothing)
    End Set
  End Property
  Public ReadOnly Property PreferredHeight() As Integer
    <Description("Gets the preferred height of the control.")> Get
      Return m_Label.PreferredHeight
    End Get
  End Property
  Public ReadOnly Property PreferredWidth() As Integer
    <Description("Gets the preferred width of the control.")> Get
      Return m_Label.PreferredWidth
    End Get
  End Property
  Public Property TextAlign() As ContentAlignment
    <Description("Gets or sets the alignment of text in the label.")> Get
      Return m_Label.TextAlign
    End Get
    Set(ByVal Value As ContentAlignment)
      m_Label.TextAlign = Value
      OnExit(Nothing)
    End Set
  End Property

End Class

<ComVisible(False)> Public Class LabelEx
  Inherits Global.System.Windows.Forms.Label
  Implements IConnect
  ''' <summary>
  ''' Holds the Label wrapper passed in by Label.Attach, so code that has only the Windows Forms
  ''' control can get back to the COM-facing object through Detach.
  ''' </summary>
  Private m_Object As Object
  Public Function Attach(ByVal value As Object) Implements IConnect.Attach
    m_Object = value
  End Function
  Public Function Detach() As Object Implements IConnect.Detach
    Return m_Object
  End Function
End Class
