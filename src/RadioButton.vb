' Wraps the Windows Forms radio button for script use. RadioButtonEx is the inner control and
' holds a back-reference to its wrapper, and RadioButton forwards appearance, check-state and
' alignment settings to it on top of the shared button base. Changes to the checked state reach
' OnCheckChanged, which queues the CheckChanged script with this wrapper as sender when that
' script is non-empty.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisible(False)> Public Class RadioButtonEx
    Inherits Global.System.Windows.Forms.RadioButton
    Implements Global.IConnect

    ''' <summary>
    ''' Back-reference to the outer RadioButton, stored by Attach and returned by Detach.
    ''' </summary>
    Private m_Object As Object

    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_Object
    End Function

End Class

<Description("Represents a Windows radio button."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    Guid("FCABB8CA-8167-4da0-9991-F9C4EBA0A90F")> _
Public Class RadioButton
    Inherits Kixforms.ButtonBase

    Friend WithEvents m_RadioButton As RadioButtonEx
    Private m_EventArgs As New EventArgs()
    Private m_CheckChanged As String = ""

    Public Sub New()
        MyBase.New()
        Me.Attach(New RadioButtonEx())
    End Sub

    ''' <summary>
    ''' The base class adopts the control before the WithEvents field is set, and setting that field
    ''' is what hooks OnCheckChanged. The argument must convert to RadioButtonEx, or the assignment
    ''' throws.
    ''' </summary>
    <ComVisible(False)>Public Function Attach(ByVal RadioButtonEx As Object) As Object
        MyBase.Attach(RadioButtonEx)
        Me.m_RadioButton = RadioButtonEx
        Me.m_RadioButton.Attach(Me)
    End Function

    <ComVisible(False)>Public Function Detach() As Object
        Return Me.m_RadioButton
    End Function

    <Description("Gets or set the value that determines the appearance of the radio button control.")> _
    Public Property Appearance() As Global.System.Windows.Forms.Appearance
        Get
            Return Me.m_RadioButton.Appearance
        End Get
        Set(ByVal value As Global.System.Windows.Forms.Appearance)
            Me.m_RadioButton.Appearance = value
        End Set
    End Property

    <Description("Gets or sets a value indicating whether the Checked value and the appearance of the control automatically change when the control is clicked.")> _
    Public Property AutoCheck() As Boolean
        Get
            Return Me.m_RadioButton.AutoCheck
        End Get
        Set(ByVal value As Boolean)
            ' With False, a click no longer changes Checked, so scripts must set it themselves.
            Me.m_RadioButton.AutoCheck = value
        End Set
    End Property

    <Description("Gets or sets the location of the check box portion of the radio button control.")> _
    Public Property CheckAlign() As Global.System.Drawing.ContentAlignment
        Get
            Return Me.m_RadioButton.CheckAlign
        End Get
        Set(ByVal value As Global.System.Drawing.ContentAlignment)
            Me.m_RadioButton.CheckAlign = value
        End Set
    End Property

    <Description("Gets or sets the code to execute when the value of the Checked property changes.")> _
    Public Property CheckChanged() As String
        Get
            Return m_CheckChanged
        End Get
        Set(ByVal value As String)
            m_CheckChanged = value
        End Set
    End Property

    <Description("Gets or sets a value indicating whether the control is checked.")> _
    Public Property Checked() As Boolean
        Get
            Return Me.m_RadioButton.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Setting Checked from a script raises CheckedChanged just as a click does, so a
            ' CheckChanged script also runs for changes made in code.
            Me.m_RadioButton.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' In a group, moving the check raises CheckedChanged on both the newly checked button and the
    ''' previously checked one, so each wrapper that has a script queues its own event.
    ''' </summary>
    <ComVisible(False)>Public Sub OnCheckChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_RadioButton.CheckedChanged
        If m_CheckChanged.Length > 0 Then
            Dim ea As New EventArgs()
            ea.Sender = Me
            ea.EventString = m_CheckChanged
            System.MessageQueue.Add(ea)
        End If
    End Sub

End Class
