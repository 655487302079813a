' Exposes Windows Forms buttons and check boxes to COM through wrapper classes layered as Button
' or CheckBox, over ButtonBase, over Control. Each constructor creates a subclassed framework
' control, and the chain of Attach calls stores it in every layer's field, so all layers refer to
' one control. The subclasses ButtonEx and CheckBoxEx keep a back-reference to their wrapper
' through IConnect, which lets code holding only the framework control reach the wrapper. CheckBox
' turns the control's CheckedChanged event into a queued EventArgs that carries a stored code
' string.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

'----------------------------------------------------------
' Button			
'----------------------------------------------------------
<Description("Represents a Windows button control.")> _
<ProgIdAttribute("")> _
<Guid("CC2DF6C6-F0EA-44F7-B2CC-6D8E9D631234")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class Button
	Inherits ButtonBase
	
    ''' <summary>
    ''' Typed as ButtonEx so that DialogResult and the back-reference are reachable without casts.
    ''' </summary>
    Private m_Button As ButtonEx

    Sub New()
        Attach(New ButtonEx())
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal ButtonEx As Object) As Object
		' Assigning an Object to the ButtonEx field converts it at run time, so a control that is
		' not a ButtonEx fails here.
		m_Button= ButtonEx
		' The back-reference is set before the base layers attach, so the control already points
		' to this wrapper when ButtonBase and Control receive it.
		m_Button.Attach(Me)
		MyBase.Attach(m_Button)
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object
        Return m_Button
    End Function	

	Public Property DialogResult() As DialogResult
		<Description("Gets or sets a value that is returned to the parent form when the button is clicked.")> _
		Get
			' The framework button gives this value to its parent form when clicked; the wrapper
			' only forwards it.
			Return m_Button.DialogResult
		End Get	
		Set(ByVal Value As DialogResult)
			m_Button.DialogResult = Value
		End Set
	End Property	
	
End Class

'----------------------------------------------------------
' ButtonEx
'----------------------------------------------------------
<ComVisible(false)> _
Public Class ButtonEx
    Inherits Global.System.Windows.Forms.Button
	Implements [Global].IConnect
    Private m_Object As Object
	Sub New()
	End Sub
	''' <summary>
	''' Stores whatever is passed; Button passes itself.
	''' </summary>
	Public Function Attach(ByVal value As Object) As Object Implements [Global].IConnect.Attach
		m_Object=value
	End Function

    Public Function Detach() As Object Implements [Global].IConnect.Detach
        ' Returns the wrapper set by Attach, or Nothing if Attach was never called.
        Return m_Object
    End Function
End Class

'----------------------------------------------------------
' ButtonBase			
'----------------------------------------------------------
<Description("Implements the basic functionality common to button controls.")> _
<Guid("7528612F-DA2B-4AD7-B9EC-74C4F07F863E")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgIdAttribute("")> _
Public Class ButtonBase
	Inherits Control	
	
    Friend m_ButtonBase As Global.System.Windows.Forms.ButtonBase	
	
    Public Sub New()
        ' Passes Nothing to Control, and m_ButtonBase stays Nothing until the derived class's
        ' Attach supplies the control.
        MyBase.New(Nothing)
    End Sub
	
	<ComVisible(False)> _
	Public Function Attach(ByVal ButtonBase As Object) As Object
        ' Casting to the framework ButtonBase lets the same Attach serve both button and check box
        ' controls before the control is passed on to Control.
        m_ButtonBase = CType(ButtonBase, Global.System.Windows.Forms.ButtonBase)
		MyBase.Attach(m_ButtonBase)
    End Function	
	
	Public Property FlatStyle() As FlatStyle
        <Description("Gets or sets the flat style appearance of the button control.")> _
        Get
            Return m_ButtonBase.FlatStyle
        End Get
        Set(ByVal Value As FlatStyle)
            m_ButtonBase.FlatStyle = Value
        End Set
    End Property
	
    Public Property Image() As Image
        <Description("Gets or sets the image that is displayed on a button control.")> _
        Get
            ' Runs the framework image through [Global].ParseImage instead of returning it as it
            ' is.
            Return [Global].ParseImage(m_ButtonBase.Image)
        End Get
        Set(ByVal Value As Image)
            ' Value must be a wrapper whose Detach yields a System.Drawing.Image; a Nothing Value
            ' throws before the control changes.
            m_ButtonBase.Image = CType(Value.Detach(), Global.System.Drawing.Image)
            System.OnExit(Nothing)
        End Set
    End Property	
	
    Public Property ImageAlign() As ContentAlignment
        <Description("Gets or sets the alignment of the image on the button control.")> _
        Get
            Return m_ButtonBase.ImageAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            m_ButtonBase.ImageAlign = Value
        End Set
    End Property	

    Public Property ImageIndex() As Integer
        <Description("Gets or sets the image list index value of the image displayed on the button control.")> _
        Get
            Return m_ButtonBase.ImageIndex
        End Get
        Set(ByVal Value As Integer)
            m_ButtonBase.ImageIndex = Value
        End Set
    End Property	

    Public Property ImageList() As ImageList
        <Description("Gets or sets the ImageList that contains the Image displayed on a button control.")> _
        Get
            ' Builds a new wrapper on every read, so two reads give different objects around the
            ' same framework list.
            Return New ImageList(m_ButtonBase.ImageList)
        End Get
        Set(ByVal Value As ImageList)
            ' Follows the same unwrapping rule as Image: the wrapper's Detach must yield a
            ' framework ImageList.
            m_ButtonBase.ImageList = CType(Value.Detach(), Global.System.Windows.Forms.ImageList)
        End Set
    End Property	

    Public Property TextAlign() As ContentAlignment
        <Description("Gets or sets the alignment of the text on the button control.")> _
        Get
            Return m_ButtonBase.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            m_ButtonBase.TextAlign = Value
        End Set
    End Property	
	
End Class

'----------------------------------------------------------
' CheckBox	
'----------------------------------------------------------
<Description("Represents a Windows check box.")> _
<Guid("62E9AD0E-A42A-4338-A9E8-C38B593E3336")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgIdAttribute("")> _
Public Class CheckBox
    Inherits ButtonBase

    ''' <summary>
    ''' WithEvents lets the Handles clause of OnCheckChanged follow whichever control Attach
    ''' assigns, dropping the handler from the previous control.
    ''' </summary>
    Friend WithEvents m_CheckBox As CheckBoxEx
    Private m_EventArgs As New EventArgs
    ''' <summary>
    ''' Empty by default, which keeps OnCheckChanged from queueing anything until a code string is
    ''' set.
    ''' </summary>
    Private m_CheckChanged As String = ""

    Sub New()
        Attach(New CheckBoxEx())
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal CheckBoxEx As Object) As Object
        ' The cast fails for anything that is not a CheckBoxEx; then, as in Button, the
        ' back-reference is set before the base layers attach.
        m_CheckBox = CType(CheckBoxEx, CheckBoxEx)
		m_CheckBox.Attach(me)
		MyBase.Attach(m_CheckBox)
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object
        Return m_CheckBox
    End Function

    Public Property Appearance() As Appearance
        <Description("Gets or sets the value that determines the appearance of a check box control.")> _
        Get
            Return m_CheckBox.Appearance
        End Get
        Set(ByVal Value As Appearance)
            m_CheckBox.Appearance = Value
        End Set
    End Property

    Public Property AutoCheck() As Boolean
        <Description("Gets or set a value indicating whether the Checked or CheckState values and the check box's appearance are automatically changed when the check box is clicked.")> _
        Get
            Return m_CheckBox.AutoCheck
        End Get
        Set(ByVal Value As Boolean)
            m_CheckBox.AutoCheck = Value
        End Set
    End Property

    Public Property CheckAlign() As ContentAlignment
        <Description("Gets or sets the horizontal and vertical alignment of a check box on a check box control.")> _
        Get
            Return m_CheckBox.CheckAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            m_CheckBox.CheckAlign = Value
        End Set
    End Property

    Public Property CheckChanged() As String
        <Description("Gets or sets the code to execute when the value of the Checked property changes.")> _
        Get
            Return m_CheckChanged
        End Get
        Set(ByVal Value As String)
            m_CheckChanged = Value
        End Set
    End Property

    Public Property Checked() As Boolean
        <Description("Gets or set a value indicating whether the check box is in the checked state.")> _
        Get
            Return m_CheckBox.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' Setting Checked also updates CheckState and, when the value changes, raises
            ' CheckedChanged, so code that sets it queues the same event that a click does.
            m_CheckBox.Checked = Value
        End Set
    End Property

    Public Property CheckState() As CheckState
        <Description("Gets or sets the state of the check box.")> _
        Get
            Return m_CheckBox.CheckState
        End Get
        Set(ByVal Value As CheckState)
            ' Indeterminate reads as Checked = True, so moving between Checked and Indeterminate
            ' does not raise CheckedChanged, and nothing is queued.
            m_CheckBox.CheckState = Value
        End Set
    End Property

    <ComVisible(False)> _
    Public Sub OnCheckChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_CheckBox.CheckedChanged
        ' Length converts to Boolean, so any non-empty string gives True; the default empty string
        ' gives 0, which is False, and the change is ignored.
        If m_CheckChanged.Length Then
            ' This is the project's EventArgs, not System.EventArgs; it carries this wrapper and
            ' the stored string to System.MessageQueue.
            Dim args As New EventArgs
            args.Sender = Me
            args.EventString = m_CheckChanged
            System.MessageQueue.Add(args)
        End If
    End Sub
End Class

'----------------------------------------------------------
' CheckBoxEx
'----------------------------------------------------------
<ComVisible(false)> _
Public Class CheckBoxEx
    Inherits Global.System.Windows.Forms.CheckBox
	Implements [Global].IConnect
    Private m_Object As Object
	Sub New()
	End Sub
	Public Function Attach(ByVal value As Object) As Object Implements [Global].IConnect.Attach
		' Holds the CheckBox wrapper that Attach passed in, the counterpart of ButtonEx's
		' back-reference.
		m_Object=value
	End Function

    Public Function Detach() As Object Implements [Global].IConnect.Detach
        Return m_Object
    End Function
End Class
