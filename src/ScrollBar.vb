' Wraps a Windows Forms scroll bar for COM clients. Each range and step property reads from or
' writes to the wrapped control, and every write is followed by a call to System.OnExit(Nothing).
' When the wrapped control raises ValueChanged, the handler queues an event carrying this wrapper
' and the text held in the ValueChanged property. Nothing is queued while that text is empty. A
' control must be attached, through the second constructor or Attach, before any property is used.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ProgId(""), _
Guid("DBA98792-814D-400c-BCBB-41EE2A06674B"), _
ClassInterface(ClassInterfaceType.AutoDual), _
Description("Implements the basic functionality of a scroll bar control.")> _
Public Class ScrollBar
    Inherits Control

#Region " class data "
    ''' <summary>
    ''' Declared WithEvents so that each assignment to it, in the constructor or in Attach, moves
    ''' the ValueChanged handler below onto the newly assigned control.
    ''' </summary>
    Friend WithEvents m_ScrollBar As Global.System.Windows.Forms.ScrollBar
    ''' <summary>
    ''' Starts as an empty string, so the Length check in the handler queues nothing until a caller
    ''' sets ValueChanged.
    ''' </summary>
    Private m_ValueChanged As String = ""
#End Region

    Sub New()
        MyBase.New(Nothing)
    End Sub

    Sub New(ByVal ScrollBar As Global.System.Windows.Forms.ScrollBar)
        MyBase.New(Nothing)
        m_ScrollBar = ScrollBar
        MyBase.Attach(m_ScrollBar)
    End Sub

    <ComVisible(False)> _
    Public Overloads Function Attach(ByVal ScrollBar As Global.System.Windows.Forms.ScrollBar)
        m_ScrollBar = ScrollBar
        MyBase.Attach(m_ScrollBar)
    End Function

    <Description("Gets or sets a value to be added to or subtracted from to the Value property when the scroll box is moved a large distance.")> _
    Public Property LargeChange() As Integer
        Get
            Return m_ScrollBar.LargeChange
        End Get
        Set(ByVal Value As Integer)
            m_ScrollBar.LargeChange = Value
            System.OnExit(Nothing)

        End Set
    End Property

    <Description("Gets or sets the upper limit of values of the scrollable range.")> _
    Public Property Maximum() As Integer
        Get
            Return m_ScrollBar.Maximum
        End Get
        Set(ByVal Value As Integer)
            m_ScrollBar.Maximum = Value
            System.OnExit(Nothing)

        End Set
    End Property

    <Description("Gets or sets the lower limit of values of the scrollable range.")> _
    Public Property Minimum() As Integer
        Get
            Return m_ScrollBar.Minimum
        End Get
        Set(ByVal Value As Integer)
            m_ScrollBar.Minimum = Value
            System.OnExit(Nothing)

        End Set
    End Property

    <Description("Gets or sets the value to be added to or subtracted from to the Value property when the scroll box is moved a small distance.")> _
    Public Property SmallChange() As Integer
        Get
            Return m_ScrollBar.SmallChange
        End Get
        Set(ByVal Value As Integer)
            m_ScrollBar.SmallChange = Value
            System.OnExit(Nothing)

        End Set
    End Property

    <Description("Gets or sets a numeric value that represents the current position of the scroll box on the scroll bar control.")> _
    Public Property Value() As Integer
        Get
            Return m_ScrollBar.Value
        End Get
        Set(ByVal Value As Integer)
            m_ScrollBar.Value = Value
            System.OnExit(Nothing)

        End Set
    End Property

    <Description("Occurs when the Value property has changed, either by a Scroll event or programatically.")> _
    Public Property ValueChanged() As String
        Get
            Return m_ValueChanged
        End Get
        Set(ByVal Value As String)
            m_ValueChanged = Value
        End Set
    End Property

    <ComVisible(False)> _
    Public Sub OnOnValueChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_ScrollBar.ValueChanged
        ' A non-zero Length converts to True. After ValueChanged is set to a ten-character string,
        ' each change of the value queues one event, including changes made through this wrapper's
        ' Value setter.
        If m_ValueChanged.Length Then
            ' This EventArgs is the project's own type with Sender and EventString, not the
            ' framework argument received as e.
            Dim event_args As EventArgs = New EventArgs()
            event_args.Sender = Me
            event_args.EventString = m_ValueChanged
            System.MessageQueue.Add(event_args)
        End If
    End Sub

End Class
