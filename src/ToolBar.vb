' Wraps a Windows Forms toolbar subclass for COM script clients. The constructor creates a
' ToolBarEx. Attach gives it to the base Control first, then stores it in a WithEvents field,
' which hooks OnButtonClick, and finally gives it a back-reference to this wrapper. Properties
' forward to the inner toolbar; Size and ImageList values are unwrapped with Detach when set and
' freshly wrapped when read. A button click is not raised as a COM event. If ButtonClick holds
' script text, the handler queues a new event record on System.MessageQueue carrying that text,
' this wrapper and a wrapper of the clicked button.
Imports System.Runtime.InteropServices '' Used for COM
Imports System.ComponentModel '' Used for Description function

Imports System.Windows.Forms

''' <summary>
''' Represents a Windows toolbar.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual), _
 ProgId(""), _
 Guid(ToolBar.ClassId), _
 Description("Represents a Windows toolbar.")> _
Public Class ToolBar
    Inherits Control

#Region "COM GUIDs"
    ' This GUID provides the COM identity for this class.
    ' If you change it, existing clients will no longer
    ' be able to access the class.
    Public Const ClassId As String = "7A8B420F-7344-4209-BE2F-CB318DF27669"
#End Region

    Sub New()
        ' Nothing goes to the base constructor; the inner toolbar arrives through Attach.
        MyBase.New(Nothing)

        Attach(New ToolBarEx)

    End Sub

    ''' <summary>
    ''' Declared WithEvents, so each assignment moves the ButtonClick handler to the newly assigned
    ''' toolbar.
    ''' </summary>
    Private WithEvents m_ToolBar As ToolBarEx

    <ComVisible(False)> _
    Overloads Function Attach(ByVal ToolBar As Object) As Object
        ' The base class receives the toolbar before the field is set.
        MyBase.Attach(ToolBar)
        ' Implicit conversion from Object, so anything other than a ToolBarEx fails at run time.
        ' The following Attach call needs this field set.
        m_ToolBar = ToolBar
        m_ToolBar.Attach(Me)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object
        Return m_ToolBar
    End Function

    Public Property Appearance() As ToolBarAppearance
        <Description("Gets or set the value that determines the appearance of a toolbar control and its buttons.")> _
        Get
            Return m_ToolBar.Appearance
        End Get
        Set(ByVal value As ToolBarAppearance)
            m_ToolBar.Appearance = value
        End Set
    End Property

    Public Property AutoSize() As Boolean
        <Description("Gets or sets a value indicating whether the toolbar adjusts its size automatically, based on the size of the buttons and the dock style.")> _
        Get
            Return m_ToolBar.AutoSize
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBar.AutoSize = Value
        End Set
    End Property

    Public Property BorderStyle() As BorderStyle
        <Description("Gets or sets the border style of the toolbar control.")> _
        Get
            Return m_ToolBar.BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            m_ToolBar.BorderStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Script text queued per click. While it is empty, clicks queue nothing.
    ''' </summary>
    Private m_ButtonClick As String = ""

    Public Property ButtonClick() As String
        <Description("Gets or sets the code to execute when a ToolBarButton on the ToolBar is clicked.")> _
        Get
            Return m_ButtonClick
        End Get
        Set(ByVal value As String)
            m_ButtonClick = value
        End Set
    End Property

    ''' <summary>
    ''' One instance is created with the wrapper. OnButtonClick builds its own record per click and
    ''' does not write here, so this property changes only through its setter.
    ''' </summary>
    Private m_ToolBarButtonClickEventArgs As New ToolBarButtonClickEventArgs

    Public Property ButtonClickEventArgs() As ToolBarButtonClickEventArgs
        <Description("Gets the data for the ButtonClick event.")> _
        Get
            Return m_ToolBarButtonClickEventArgs
        End Get
        Set(ByVal value As ToolBarButtonClickEventArgs)
            m_ToolBarButtonClickEventArgs = value
        End Set
    End Property

    Public ReadOnly Property Buttons() As ToolBarButtonCollection
        <Description("Gets the collection of ToolBarButton controls assigned to the toolbar control.")> _
        Get
            ' Each read wraps the live button collection again, so buttons added through any of
            ' these wrappers appear on the toolbar.
            Return New ToolBarButtonCollection(m_ToolBar.Buttons)
        End Get
    End Property

    Public Property ButtonSize() As Size
        <Description("Gets or sets the size of the buttons on the toolbar control.")> _
        Get
            Return New Size(m_ToolBar.ButtonSize)
        End Get
        Set(ByVal Value As Size)
            ' Only the inner size value reaches the toolbar, so the caller's Size wrapper is not
            ' kept.
            m_ToolBar.ButtonSize = Value.Detach()
        End Set
    End Property

    Public Property Divider() As Boolean
        <Description("Gets or sets a value indicating whether the toolbar displays a divider.")> _
        Get
            Return m_ToolBar.Divider
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBar.Divider = Value
        End Set
    End Property

    Public Property DropDownArrows() As Boolean
        <Description("Gets or sets a value indicating whether drop-down buttons on a toolbar display down arrows.")> _
        Get
            Return m_ToolBar.DropDownArrows
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBar.DropDownArrows = Value
        End Set
    End Property

    Public Property ImageList() As ImageList
        <Description("Gets or sets the collection of images available to the toolbar button controls.")> _
        Get
            ' A new ImageList wrapper is built on every read, so two reads return different
            ' objects.
            Return New ImageList(m_ToolBar.ImageList)
        End Get
        Set(ByVal Value As ImageList)
            ' Passes the inner image list, so images load from the list the script built.
            m_ToolBar.ImageList = Value.Detach()
        End Set
    End Property

    Public ReadOnly Property ImageSize() As Size
        <Description("Gets the size of the images in the image list assigned to the toolbar.")> _
        Get
            ' Read-only because Windows Forms derives this from the assigned image list; there is
            ' no setter to forward to.
            Return New Size(m_ToolBar.ImageSize)
        End Get
    End Property

    Public Property ShowToolTips() As Boolean
        <Description("Gets or sets a value indicating whether the toolbar displays a ToolTip for each button.")> _
        Get
            Return m_ToolBar.ShowToolTips
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBar.ShowToolTips = Value
        End Set
    End Property

    Public Property TextAlign() As ToolBarTextAlign
        <Description("Gets or sets the alignment of text in relation to each image displayed on the toolbar button controls.")> _
        Get
            ' Controls where each button's caption sits relative to its image.
            Return m_ToolBar.TextAlign
        End Get
        Set(ByVal Value As ToolBarTextAlign)
            m_ToolBar.TextAlign = Value
        End Set
    End Property

    Public Property Wrappable() As Boolean
        <Description("Gets or sets a value indicating whether the toolbar buttons wrap to the next line if the toolbar becomes too small to display all the buttons on the same line.")> _
        Get
            Return m_ToolBar.Wrappable
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBar.Wrappable = Value
        End Set
    End Property

    <ComVisible(False)> _
    Public Sub OnButtonClick(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.ToolBarButtonClickEventArgs) Handles m_ToolBar.ButtonClick

        ' Clicks are dropped when no script text is set.
        If m_ButtonClick.Length <> 0 Then
            Dim e1 As ToolBarButtonClickEventArgs = New ToolBarButtonClickEventArgs
            ' The clicked Windows Forms button is wrapped in a new ToolBarButton, so separate
            ' clicks on one button queue different wrapper objects.
            e1.Button = New ToolBarButton(e.Button)
            e1.Sender = Me
            e1.EventString = m_ButtonClick
            ' The record waits in the shared queue alongside tab control and timer records until
            ' something reads it.
            System.MessageQueue.Add(e1)
        End If
    End Sub

End Class

''' <summary>
''' Windows Forms toolbar that stores the owning ToolBar wrapper. ToolBar.Attach sets it, and Detach
''' returns it.
''' </summary>
<ComVisible(False)> Public Class ToolBarEx
    Inherits Global.System.Windows.Forms.ToolBar
    Implements Global.IConnect

    Public Sub New()
        ' Stays Nothing until ToolBar.Attach supplies the wrapper, so Detach returns Nothing on a
        ' toolbar created by itself.
        m_Object = Nothing
    End Sub


    Private m_Object As Object
    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function
    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_Object
    End Function

End Class
