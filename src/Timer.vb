' Wraps a Windows Forms timer for COM script clients. The constructor creates the timer, and
' Attach stores it in a WithEvents field so that OnTick receives its ticks. Interval, Start and
' Stop forward to that timer, while Tag and Tick are kept on the wrapper itself. On each tick with
' a non-empty Tick string, an event record carrying that string and this wrapper goes onto
' System.MessageQueue instead of running the script directly.
Imports System.Runtime.InteropServices '' Used for COM
Imports System.ComponentModel '' Used for Description function

Imports System.Windows.Forms

''' <summary>
''' Implements a timer that raises an event at user-defined intervals.
''' </summary>
<Description("Implements a timer that raises an event at user-defined intervals."), _
 ProgId(""), _
 Guid(Timer.ClassId), _
 ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class Timer
    Inherits Component

#Region "COM GUIDs"
    ' This GUID provides the COM identity for this class.
    ' If you change it, existing clients will no longer
    ' be able to access the class.
    Public Const ClassId As String = "F478E1A9-2228-4525-AD1C-CD835B411421"
#End Region

    Sub New()
        MyBase.New()

        Attach(New Global.System.Windows.Forms.Timer)

    End Sub

    ''' <summary>
    ''' Declared WithEvents, so assigning it in Attach hooks OnTick.
    ''' </summary>
    Private WithEvents m_Timer As Global.System.Windows.Forms.Timer

    <ComVisible(False)> _
    Overloads Function Attach(ByVal obj As Object) As Object
        ' CType fails with a cast error if the object is not a Windows Forms timer.
        m_Timer = CType(obj, Global.System.Windows.Forms.Timer)
        ' Tag belongs to the wrapper, not the inner timer, and every Attach resets it.
        m_Tag = Nothing
        MyBase.Attach(m_Timer)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object
        Return m_Timer
    End Function

    Public Property Interval() As Integer
        <Description("Gets or sets the time, in milliseconds, between timer ticks.")> _
        Get
            Return m_Timer.Interval
        End Get
        Set(ByVal value As Integer)
            ' Windows Forms rejects values below 1, so a zero or negative interval raises an error
            ' and leaves the old interval.
            m_Timer.Interval = value
        End Set
    End Property

    <Description("Starts the timer.")> _
    Public Sub Start()
        m_Timer.Start()
    End Sub

    <Description("Stops the timer.")> _
    Public Sub [Stop]()
        m_Timer.Stop()
    End Sub

    Private m_Tag As Object

    Public Property Tag() As Object
        <Description("Gets or sets the object that contains data about the timer.")> _
        Get
            Return m_Tag
        End Get
        Set(ByVal value As Object)
            m_Tag = value
        End Set
    End Property

    ''' <summary>
    ''' Script text queued per tick. An empty string suppresses queuing but leaves the timer
    ''' running.
    ''' </summary>
    Private m_Tick As String = ""

    Public Property Tick() As String
        <Description("Gets or sets the code to execute when the specified timer interval has elapsed and the timer is enabled.")> _
        Get
            Return m_Tick
        End Get
        Set(ByVal value As String)
            m_Tick = value
        End Set
    End Property

    ''' <summary>
    ''' A Windows Forms timer ticks on the thread running the message loop, so the queue is filled
    ''' from that thread.
    ''' </summary>
    <ComVisible(False)> Public Sub OnTick(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_Timer.Tick
        If m_Tick.Length <> 0 Then
            ' Each tick gets its own record, so queued ticks do not share state.
            Dim e1 As Kixforms.EventArgs = New EventArgs
            e1.EventString = m_Tick
            e1.Sender = Me
            System.MessageQueue.Add(e1)
        End If
    End Sub

End Class
