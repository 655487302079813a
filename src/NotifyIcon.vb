Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Specifies a component that creates an icon in the status area.
''' </summary>
<Guid("6F2388AE-86C9-4bbd-BF4A-E6B15263C0AA")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<DescriptionAttribute("Specifies a component that creates an icon in the status area.")> _
Public Class NotifyIcon
    Inherits Component

    ''' <summary>
    ''' WithEvents ties the handlers below to whatever object is assigned, and reassigning moves the
    ''' subscriptions to the new object.
    ''' </summary>
    Private WithEvents m_NotifyIcon As Global.System.Windows.Forms.NotifyIcon = Nothing

    ''' <summary>
    ''' An empty string means no script code, and its handler queues nothing. The EventArgs fields
    ''' stay Nothing until the matching PreProcess stores data on this icon.
    ''' </summary>
    Private m_Click As String = "", m_DoubleClick As String = "", m_MouseDown As String = "", m_MouseDownEventArgs As MouseEventArgs = Nothing, m_MouseMove As String = "", m_MouseMoveEventArgs As MouseEventArgs = Nothing, m_MouseUp As String = "", m_MouseUpEventArgs As MouseEventArgs = Nothing

    Sub New()
        ' The constructor creates its own Windows Forms icon, so a new instance always has one to
        ' wrap.
        Attach(New Global.System.Windows.Forms.NotifyIcon)
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal NotifyIcon As Object) As Object

        ' Assigning through the WithEvents field subscribes the handlers. The Object argument is
        ' converted implicitly, so a non-NotifyIcon raises InvalidCastException.
        m_NotifyIcon = NotifyIcon

        MyBase.Attach(m_NotifyIcon)

    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object

        ' This returns the wrapped object itself rather than a copy, so changes made to it show on
        ' this tray icon.
        Return m_NotifyIcon

    End Function

    ''' <summary>
    ''' Gets or sets the code to execute when the user clicks the icon in the status area.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the code to execute when the user clicks the icon in the status area.")> _
    Public Property [Click]() As String
        Get
            Return m_Click
        End Get

        Set(ByVal Value As String)
            m_Click = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the context menu for the icon.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the context menu for the icon.")> _
    Public Property [ContextMenu]() As ContextMenu
        Get
            ' Each read builds a new wrapper around the current menu, so two reads are different
            ' objects.
            Return New ContextMenu(m_NotifyIcon.ContextMenu)
        End Get
        Set(ByVal Value As ContextMenu)
            ' The value's Detach result is stored, so passing Nothing raises
            ' NullReferenceException.
            m_NotifyIcon.ContextMenu = Value.Detach
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the code to execute when the user double-clicks the icon in the status notification area of the taskbar.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the code to execute when the user double-clicks the icon in the status notification area of the taskbar.")> _
    Public Property [DoubleClick]() As String
        Get
            Return m_DoubleClick
        End Get

        Set(ByVal Value As String)
            m_DoubleClick = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the current icon.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the current icon.")> _
    Public Property [Icon]() As Icon
        Get
            ' Each read wraps the current icon in a new Icon object.
            Return New Icon(m_NotifyIcon.Icon)
        End Get
        Set(ByVal Value As Icon)
            m_NotifyIcon.Icon = Value.Detach
            ' This call runs after the tray icon has changed, as it does in the Text and Visible
            ' setters.
            System.OnExit(Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the code to execute when the user presses the mouse button while the pointer is over the icon in the status notification area of the taskbar.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the code to execute when the user presses the mouse button while the pointer is over the icon in the status notification area of the taskbar.")> _
    Public Property [MouseDown]() As String
        Get
            Return m_MouseDown
        End Get

        Set(ByVal Value As String)
            m_MouseDown = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the data for the MouseDown event.
    ''' </summary>
    <DescriptionAttribute("Gets the data for the MouseDown event.")> _
    Public Property [MouseDownEventArgs]() As MouseEventArgs
        Get
            Return m_MouseDownEventArgs
        End Get
        Set(ByVal Value As MouseEventArgs)
            m_MouseDownEventArgs = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the code to execute when the user moves the mouse while the pointer is over the icon in the status notification area of the taskbar.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the code to execute when the user moves the mouse while the pointer is over the icon in the status notification area of the taskbar.")> _
    Public Property [MouseMove]() As String
        Get
            Return m_MouseMove
        End Get

        Set(ByVal Value As String)
            m_MouseMove = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the data for the MouseMove event.
    ''' </summary>
    <DescriptionAttribute("Gets the data for the MouseMove event.")> _
    Public Property [MouseMoveEventArgs]() As MouseEventArgs
        Get
            Return m_MouseMoveEventArgs
        End Get
        Set(ByVal Value As MouseEventArgs)
            m_MouseMoveEventArgs = Value
        End Set
    End Property


    ''' <summary>
    ''' Gets or sets the code to execute when the user releases the mouse button while the pointer is over the icon in the status notification area of the taskbar.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the code to execute when the user releases the mouse button while the pointer is over the icon in the status notification area of the taskbar.")> _
    Public Property [MouseUp]() As String
        Get
            Return m_MouseUp
        End Get

        Set(ByVal Value As String)
            m_MouseUp = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the data for the MouseUp event.
    ''' </summary>
    <DescriptionAttribute("Gets the data for the MouseUp event.")> _
    Public Property [MouseUpEventArgs]() As MouseEventArgs
        Get
            Return m_MouseUpEventArgs
        End Get
        Set(ByVal Value As MouseEventArgs)
            m_MouseUpEventArgs = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the ToolTip text displayed when the mouse hovers over a status area icon.
    ''' </summary>
    <DescriptionAttribute("Gets or sets the ToolTip text displayed when the mouse hovers over a status area icon.")> _
    Public Property [Text]() As String

        Get
            Return m_NotifyIcon.Text
        End Get
        Set(ByVal Value As String)
            m_NotifyIcon.Text = Value
            System.OnExit(Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the icon is visible in the status notification area of the taskbar.
    ''' </summary>
    <DescriptionAttribute("Gets or sets a value indicating whether the icon is visible in the status notification area of the taskbar.")> _
    Public Property [Visible]() As Boolean

        Get
            Return m_NotifyIcon.Visible
        End Get
        Set(ByVal Value As Boolean)
            m_NotifyIcon.Visible = Value
            System.OnExit(Nothing)
        End Set
    End Property

    <ComVisible(False)> _
    Sub OnClick(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_NotifyIcon.Click

        ' Length converts to Boolean, so a zero length means no code and nothing is queued.
        If m_Click.Length Then
            Dim e1 As New EventArgs

            ' Sender is this wrapper, not the Windows Forms icon passed in.
            e1.Sender = Me
            e1.EventString = m_Click

            ' The code string is captured now. Changing Click later does not alter an event that
            ' is already queued.
            System.MessageQueue.Add(e1)
        End If

    End Sub

    <ComVisible(False)> _
    Sub OnDoubleClick(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_NotifyIcon.DoubleClick

        If m_DoubleClick.Length Then
            Dim e1 As New EventArgs

            e1.Sender = Me
            e1.EventString = m_DoubleClick

            System.MessageQueue.Add(e1)
        End If

    End Sub

    <ComVisible(False)> _
    Sub OnMouseDown(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.MouseEventArgs) Handles m_NotifyIcon.MouseDown

        If m_MouseDown.Length Then
            ' The mouse data is copied field by field because the script-facing MouseEventArgs is
            ' a separate type from the Windows Forms one.
            Dim e1 As New MouseDownEventArgs

            e1.Clicks = e.Clicks
            e1.Button = e.Button
            e1.X = e.X
            e1.Y = e.Y

            ' Sender must be this wrapper, because PreProcess stores the data only when the sender
            ' is a NotifyIcon.
            e1.Sender = Me
            e1.EventString = m_MouseDown

            System.MessageQueue.Add(e1)
        End If
    End Sub

    <ComVisible(False)> _
    Sub OnMouseMove(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.MouseEventArgs) Handles m_NotifyIcon.MouseMove

        If m_MouseMove.Length Then
            ' While MouseMove code is set, every move over the icon queues one event.
            Dim e1 As New MouseMoveEventArgs

            e1.Clicks = e.Clicks
            e1.Button = e.Button
            e1.X = e.X
            e1.Y = e.Y

            e1.Sender = Me
            e1.EventString = m_MouseMove

            System.MessageQueue.Add(e1)
        End If
    End Sub

    <ComVisible(False)> _
    Sub OnMouseUp(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.MouseEventArgs) Handles m_NotifyIcon.MouseUp

        If m_MouseUp.Length Then
            ' A new MouseUpEventArgs is built for each release, so queued events do not share
            ' data.
            Dim e1 As New MouseUpEventArgs

            e1.Clicks = e.Clicks
            e1.Button = e.Button
            e1.X = e.X
            e1.Y = e.Y


            ' PreProcess later stores this object on MouseUpEventArgs because the sender is this
            ' wrapper.
            e1.Sender = Me
            e1.EventString = m_MouseUp

            System.MessageQueue.Add(e1)
        End If
    End Sub


End Class
