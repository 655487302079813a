Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Provides data for the MouseUp, MouseDown, and MouseMove events.
''' </summary>
<Guid("810FA66B-3598-4ce6-8F09-C4D5D59FE7D6")> _
<ProgId("")> _
<DescriptionAttribute("Provides data for the MouseUp, MouseDown, and MouseMove events.")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
    Public Class MouseEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' The value -1 marks a field that has not been set. The tray icon handlers fill all four
    ''' before queuing.
    ''' </summary>
    Private m_Button As Integer = -1
    Private m_X As Integer = -1
    Private m_Y As Integer = -1
    Private m_Clicks As Integer = -1
    ''' <summary>
    ''' These Friend fields are visible only inside this assembly, and nothing in this class sets
    ''' m_NotifyIcon.
    ''' </summary>
    Friend m_Control As Control = Nothing

    Friend m_NotifyIcon As NotifyIcon = Nothing

    ''' <summary>
    ''' Gets which mouse button was pressed.
    ''' </summary>
    <DescriptionAttribute("Gets which mouse button was pressed.")> _
    Public Property [Button]() As MouseButtons
        Get
            ' The value is stored as Integer and converted on each get and set, so the initial -1
            ' reads back as a MouseButtons value with no named member.
            Return m_Button
        End Get

        Set(ByVal Value As MouseButtons)
            m_Button = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the x-coordinate of a mouse click.
    ''' </summary>
    <DescriptionAttribute("Gets the x-coordinate of a mouse click.")> _
    Public Property [X]() As Integer

        Get
            Return m_X

        End Get

        Set(ByVal Value As Integer)
            m_X = Value

        End Set

    End Property

    ''' <summary>
    ''' Gets the y-coordinate of a mouse click.
    ''' </summary>
    <DescriptionAttribute("Gets the y-coordinate of a mouse click.")> _
    Public Property [Y]() As Integer

        Get
            Return m_Y

        End Get

        Set(ByVal Value As Integer)
            m_Y = Value

        End Set

    End Property

    ''' <summary>
    ''' Gets the number of times the mouse button was pressed and released.
    ''' </summary>
    <DescriptionAttribute("Gets the number of times the mouse button was pressed and released.")> _
    Public Property [Clicks]() As Integer

        Get
            Return m_Clicks

        End Get

        Set(ByVal Value As Integer)
            m_Clicks = Value

        End Set

    End Property

    ''' <summary>
    ''' This keeps the control reference off the COM interface, while code in this assembly can
    ''' still read and set it.
    ''' </summary>
    <ComVisible(False)> _
    Public Property Control() As Control
        Get
            Return m_Control
        End Get
        Set(ByVal Value As Control)
            m_Control = Value
        End Set

    End Property


End Class
