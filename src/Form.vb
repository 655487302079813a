' Wraps a Windows Forms window for script and COM callers. Form holds one FormEx and forwards its
' members to it. Native sizes, icons, colors and menus come back in this library's wrapper types,
' and wrappers passed in are unwrapped with Detach. FormEx keeps a back-reference to its Form, so
' lookups that start from a native window (ActiveForm, Owner, MdiChildren) can return the wrapper.
' Event properties hold script code as strings; the native events, hooked through the WithEvents
' field, queue an EventArgs carrying that code and this Form on System.MessageQueue rather than
' running it. Attach must have run before any member is used, and the constructor runs it.
Imports System.Runtime.InteropServices

<Global.System.ComponentModel.Description("Represents a window or dialog box that makes up an application's user interface."), _
Global.System.Runtime.InteropServices.GuidAttribute("25B5B5C3-D94C-4d36-AEE3-12B83D4A8758"), _
Global.System.Runtime.InteropServices.ProgId(""), _
Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.AutoDual)> _
Public Class Form
  Inherits kixforms.ContainerControl

  ''' <summary>
  ''' Win32 SetParent moves a native window under another window handle and returns the previous
  ''' parent's handle; the Parent setter uses it to embed this form inside another control.
  ''' </summary>
  Declare Function SetParent Lib "user32" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr


  '***** storage ******'
  Friend WithEvents m_Form As FormEx = Nothing
  ''' <summary>
  ''' Set True by OnClosing as soon as a close is requested, even when that close is then cancelled,
  ''' and reset to False by Attach.
  ''' </summary>
  Private m_IsClosing As Boolean = False
  ''' <summary>
  ''' These strings hold script code to queue, not handler names; an empty string makes the matching
  ''' handler queue nothing, except OnClosed, which queues regardless.
  ''' </summary>
  Private m_Activated As String = ""
  Private m_Deactivate As String = ""
  Private m_Load As String = ""
  Private m_Closed As String = ""
  Private m_Closing As String = ""
  ''' <summary>
  ''' Exposed through ClosingEventArgs for callers to read or replace; OnClosing builds a fresh
  ''' FormClosingEventArgs for each close and never reads or writes this field.
  ''' </summary>
  Private m_ClosingEventArgs As New FormClosingEventArgs
  Private m_Resize As String = ""
  Private m_MdiChildActivate As String = ""
  Private m_LastEvent As New EventArgs


  Public Sub New()
    MyBase.new()
    ' The parameterless constructor always creates its own native form; Attach can later swap in a
    ' different FormEx.
    Me.Attach(New FormEx())
  End Sub

#Region " Attach/Detach "

  <Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
  Public Function Attach(ByVal FormEx As Object)
    ' DirectCast throws InvalidCastException unless the object is a FormEx; assigning the
    ' WithEvents field also moves the Handles subscriptions below onto this native form.
    Me.m_Form = DirectCast(FormEx, FormEx)
    ' Gives the native form its back-reference, which FormEx.Detach returns whenever code starting
    ' from a native window needs this wrapper.
    Me.m_Form.Attach(Me)
    MyBase.Attach(Me.m_Form)
    ' A newly attached native form starts as not closing, whatever state the previous one was left
    ' in.
    m_IsClosing = False
    OnExit()
  End Function

  <Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
  Public Function Detach() As FormEx
    ' Returns the native form object itself, so changes made through it show up in this wrapper.
    Return Me.m_Form
  End Function

#End Region

#Region " Begin Properties "

  Public Property AcceptButton() As Control
    <Global.System.ComponentModel.Description("Gets or sets the button on the form that is clicked when the user presses the ENTER key.")> _
    Get
      ' The native AcceptButton must implement IConnect, or DirectCast throws. Its Detach gives
      ' back the script-side wrapper; with no accept button this gives Nothing.
      Return DirectCast(m_Form.AcceptButton, [Global].IConnect)?.Detach()
    End Get
    Set(ByVal Value As Control)
      ' Detach unwraps the script control to its native control; the native form then clicks that
      ' button when ENTER is pressed.
      m_Form.AcceptButton = Value.Detach()
    End Set
  End Property

  Public Property Activated() As String
    <Global.System.ComponentModel.Description("Gets or sets the code to execute when the form is activated in code or by the user.")> _
    Get
      Return m_Activated
    End Get
    Set(ByVal Value As String)
      m_Activated = Value
    End Set
  End Property

  <Global.System.ComponentModel.Description("Activates the form and gives it focus.")> _
  Public Sub Activate()
    Me.m_Form.Activate()
    OnExit()
  End Sub

  Public ReadOnly Property ActiveForm() As Form
    <Global.System.ComponentModel.Description("Gets the currently active form for this application.")> _
    Get
      ' Windows Forms' ActiveForm is application-wide, so every Form wrapper returns the same
      ' result here.
      If Not Global.System.Windows.Forms.Form.ActiveForm Is Nothing Then
        Dim activeWindow As Global.System.Windows.Forms.Form = Global.System.Windows.Forms.Form.ActiveForm
        ' Throws InvalidCastException if the active window is a Windows Forms form that does not
        ' implement IConnect; a FormEx gives back its wrapping Form.
        Return DirectCast(DirectCast(activeWindow, [Global].IConnect).Detach(), Form)
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property ActiveMdiChild() As Form
    <Global.System.ComponentModel.Description("Gets the currently active multiple document interface (MDI) child window.")> _
    Get
      ' The implicit conversion to IConnect needs the active child to be an IConnect window such
      ' as a FormEx.
      Dim child As [Global].IConnect = m_Form.ActiveMdiChild
      Return DirectCast(child.Detach(), Form)
    End Get
  End Property

  Public Property AutoScaleBaseSize() As Size
    <Global.System.ComponentModel.Description("Gets or sets the base size used for autoscaling of the form.")> _
    Get
      ' Each read builds a new Size wrapper around the native value.
      Return New Size(m_Form.AutoScaleBaseSize)
    End Get
    Set(ByVal Value As Size)
      m_Form.AutoScaleBaseSize = Value.Detach()
      OnExit()
    End Set
  End Property

  Public Property CancelButton() As Control
    <Global.System.ComponentModel.Description("Gets or sets the button control that is clicked when the user presses the ESC key.")> _
    Get
      Return DirectCast(m_Form.CancelButton, [Global].IConnect)?.Detach()
    End Get
    Set(ByVal Value As Control)
      ' The native form clicks this button when ESC is pressed.
      m_Form.CancelButton = Value.Detach()
      OnExit()
    End Set
  End Property

  <Global.System.ComponentModel.Description("Centers the form on the current screen.")> _
  Public Overrides Sub Center()
    Dim previousPosition As FormStartPosition = m_Form.StartPosition
    ' Manual start position stops Windows Forms from replacing the coordinates set below with its
    ' own placement when the form is shown.
    m_Form.StartPosition = FormStartPosition.Manual

    ' Centers within the primary screen, or within the MDI parent's client area for an MDI child,
    ' since a child's Left and Top are relative to that area.
    Dim bounds As Global.System.Drawing.Rectangle = Global.System.Windows.Forms.Screen.PrimaryScreen.Bounds
    If Me.IsMdiChild Then
      bounds = Me.MdiParent.ClientRectangle.Detach()
    End If
    ' VB's / yields a Double that is rounded to Integer on assignment, banker's style: a
    ' 1921-pixel-wide area and an 800-pixel form give 560.5, stored as 560; a form wider than the
    ' area gets a negative Left.
    m_Form.Left = (bounds.Width - m_Form.Width) / 2
    m_Form.Top = (bounds.Height - m_Form.Height) / 2
    OnExit()
  End Sub

  <Global.System.ComponentModel.Description("Closes the form.")> _
  Public Sub Close()
    ' Windows Forms raises Closing before closing, so OnClosing can cancel this call when Closing
    ' code is set.
    m_Form.Close()
    OnExit()
  End Sub

  Public Property Closed() As String
    <Global.System.ComponentModel.Description("Gets or sets the code to execute when the form is closed.")> _
    Get
      Return m_Closed
    End Get
    Set(ByVal Value As String)
      m_Closed = Value
      OnExit()
    End Set
  End Property

  Public Property Closing() As String
    <Global.System.ComponentModel.Description("Gets or sets the code to execute when a form is closing.")> _
    Get
      Return m_Closing
    End Get
    Set(ByVal Value As String)
      m_Closing = Value
    End Set
  End Property

  Public Property ClosingEventArgs() As CancelEventArgs
    <Global.System.ComponentModel.Description("Provides data for the Closing event.")> _
    Get
      Return m_ClosingEventArgs
    End Get
    Set(ByVal Value As CancelEventArgs)
      m_ClosingEventArgs = Value
    End Set
  End Property

  Public Property ControlBox() As Boolean
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether a control box is displayed in the caption bar of the form.")> _
    Get
      Return m_Form.ControlBox
    End Get
    Set(ByVal Value As Boolean)
      m_Form.ControlBox = Value
      OnExit()
    End Set
  End Property

  Public Property Deactivate() As String
    <Global.System.ComponentModel.Description("Gets or sets the code to execute when the form loses focus and is not the active form.")> _
    Get
      Return m_Deactivate
    End Get
    Set(ByVal Value As String)
      m_Deactivate = Value
      OnExit()
    End Set
  End Property

  Public Property DialogResult() As Global.System.Windows.Forms.DialogResult
    <Global.System.ComponentModel.Description("Gets or sets the dialog result for the form.")> _
    Get
      Return m_Form.DialogResult
    End Get
    Set(ByVal Value As Global.System.Windows.Forms.DialogResult)
      m_Form.DialogResult = Value
      OnExit()
    End Set
  End Property

  <Global.System.ComponentModel.Description("Processes all Windows messages currently in the message queue.")> _
  Public Function DoEvents(Optional ByVal wait As Boolean = True) As String
    ' Forwards to SharedDoEvents, passing wait through unchanged and returning its string result
    ' as-is.
    Return SharedDoEvents(wait)
  End Function

  Public Property FormBorderStyle() As FormBorderStyle
    <Global.System.ComponentModel.Description("Gets or sets the border style of the form.")> _
    Get
      Return m_Form.FormBorderStyle
    End Get
    Set(ByVal Value As FormBorderStyle)
      m_Form.FormBorderStyle = Value
      OnExit()
    End Set
  End Property

  <Global.System.ComponentModel.Description("")> _
  Public Function GetKeyState(ByVal Key As Keys) As Integer
    Return [Global].UserGetKeyState(Key)
  End Function

  Public Property Icon() As Icon
    <Global.System.ComponentModel.Description("Gets or sets the icon for the form.")> _
    Get
      Return New Icon(m_Form.Icon)
    End Get
    Set(ByVal Value As Icon)
      m_Form.Icon = Value.Detach()
      OnExit()
    End Set
  End Property

  <Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
  Public Property IsClosing() As Boolean
    Get
      Return m_IsClosing
    End Get
    Set(ByVal Value As Boolean)
      m_IsClosing = Value
    End Set
  End Property

  Public ReadOnly Property IsMdiChild() As Boolean
    <Global.System.ComponentModel.Description("Gets a value indicating whether the form is a multiple document interface (MDI) child form.")> _
    Get
      Return m_Form.IsMdiChild
    End Get
  End Property

  Public Property IsMdiContainer() As Boolean
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether the form is a container for multiple document interface (MDI) child forms.")> _
    Get
      Return m_Form.IsMdiContainer
    End Get
    Set(ByVal Value As Boolean)
      ' This must be True before another form can take this one as its MdiParent.
      m_Form.IsMdiContainer = Value
      OnExit()
    End Set
  End Property

  Public Property KeyPreview() As Boolean
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether the form will receive key events before the event is passed to the control that has focus.")> _
    Get
      Return m_Form.KeyPreview
    End Get
    Set(ByVal Value As Boolean)
      m_Form.KeyPreview = Value
      OnExit()
    End Set
  End Property

  <Global.System.ComponentModel.Description("Arranges the multiple document interface (MDI) child forms within the MDI parent form.")> _
  Public Sub LayoutMdi(ByVal value As MdiLayout)
    m_Form.LayoutMdi(value)
    OnExit()
  End Sub

  Public Overrides Property Left() As Int32
    <Global.System.ComponentModel.Description("Gets or sets the x-coordinate of the form's left edge in pixels.")> _
    Get
      Return m_Form.Left
    End Get
    Set(ByVal Value As Int32)
      m_Form.Left = Value
      ' Forcing Manual start position makes Windows Forms keep this coordinate when the form is
      ' first shown instead of recomputing it from StartPosition.
      m_Form.StartPosition = FormStartPosition.Manual
      OnExit()
    End Set
  End Property

  Public Property Load() As String
    <Global.System.ComponentModel.Description("Gets or sets the code to execute before a form is displayed for the first time.")> _
    Get
      Return m_Load
    End Get
    Set(ByVal Value As String)
      m_Load = Value
      OnExit()
    End Set
  End Property

  Public Property MaximizeBox() As Boolean
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether the maximize button is displayed in the caption bar of the form.")> _
    Get
      Return m_Form.MaximizeBox
    End Get
    Set(ByVal Value As Boolean)
      m_Form.MaximizeBox = Value
      OnExit()
    End Set
  End Property

  Public Property MdiChildActivate() As String
    <Global.System.ComponentModel.Description("Gets or sets the code to execute when a multiple document interface (MDI) child form is activated or closed within an MDI application.")> _
    Get
      Return m_MdiChildActivate
    End Get
    Set(ByVal Value As String)
      m_MdiChildActivate = Value
      OnExit()
    End Set
  End Property

  Public ReadOnly Property MdiChildren() As Object()
    <Global.System.ComponentModel.Description("Gets an array of forms that represent the multiple document interface (MDI) child forms that are parented to this form.")> _
    Get
      Dim collection As Object() = Nothing
      ' With no MDI children UBound is -1, the loop never runs and the result is Nothing rather
      ' than an empty array; otherwise the array grows by one slot per child, so three children
      ' cost three ReDim Preserve copies.
      For Counter As Int32 = 0 To UBound(m_Form.MdiChildren)
        ReDim Preserve collection(Counter)
        ' Each child must be a FormEx; its Detach gives the wrapping Form, so callers receive
        ' wrappers, not native forms.
        collection(Counter) = DirectCast(m_Form.MdiChildren(Counter), FormEx).Detach()
      Next
      Return collection
    End Get
  End Property

  Public Property MdiParent() As Form
    <Global.System.ComponentModel.Description("Gets or sets the current multiple document interface (MDI) parent form of this form.")> _
    Get
      ' Unwraps through the parent's back-reference, so the parent must be a FormEx.
      Return DirectCast(DirectCast(m_Form.MdiParent, FormEx).Detach(), Form)
    End Get
    Set(ByVal Value As Form)
      ' Value.Detach hands Windows Forms the parent's native form; Windows Forms rejects a parent
      ' whose IsMdiContainer is False.
      m_Form.MdiParent = Value.Detach()
      OnExit()
    End Set
  End Property

  Public Property Menu() As MainMenu
    <Global.System.ComponentModel.Description("Gets or sets the MainMenu that is displayed in the form.")> _
    Get
      ' Each read wraps whatever native menu is currently set.
      Return New MainMenu(m_Form.Menu)
    End Get
    Set(ByVal Value As MainMenu)
      m_Form.Menu = Value.Detach()
      OnExit()
    End Set
  End Property

  Public Property MinimizeBox() As Boolean
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether the minimize button is displayed in the caption bar of the form.")> _
    Get
      Return m_Form.MinimizeBox
    End Get
    Set(ByVal Value As Boolean)
      m_Form.MinimizeBox = Value
      OnExit()
    End Set
  End Property

  Public Property Owner() As Form
    <Global.System.ComponentModel.Description("Gets or sets the form that owns this form.")> _
    Get
      ' Requires an owner created through FormEx, whose back-reference gives the wrapping Form.
      ' A form with no owner gives Nothing.
      Return DirectCast(DirectCast(m_Form.Owner, FormEx)?.Detach(), Form)
    End Get
    Set(ByVal Value As Form)
      m_Form.Owner = Value.Detach()
      OnExit()
    End Set
  End Property

  Public Overrides Property Parent() As Object
    <Global.System.ComponentModel.Description("Gets or sets the form that owns this form.")> _
    Get
      ' The getter reports Owner, as the description says, and Nothing for a form with no owner.
      ' The setter below does not assign Owner.
      Return DirectCast(m_Form.Owner, FormEx)?.Detach()
    End Get
    Set(ByVal Value As Object)
      ' DirectCast needs the value to be a Control wrapper; its Detach gives the native control
      ' whose handle becomes the new Win32 parent.
      Dim parentControl As Global.System.Windows.Forms.Control = DirectCast(Value, Control).Detach()
      ' Reading Handle creates the native window if it does not exist yet; SetParent changes only
      ' the Win32 parent, leaving Windows Forms' own Owner as it was.
      SetParent(m_Form.Handle, parentControl.Handle)
      OnExit()
    End Set
  End Property

  <Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
  Public Property Resize() As String
    <Global.System.ComponentModel.Description("Gets or sets the code to execute when the control is resized.")> _
    Get
      Return m_Resize
    End Get
    Set(ByVal Value As String)
      m_Resize = Value
      OnExit()
    End Set
  End Property

  <Global.System.ComponentModel.Description("Shows the form as a modal dialog box.")> _
  Public Function ShowDialog() As Global.System.Windows.Forms.DialogResult
    ' The modal call blocks until the dialog closes; its DialogResult is passed through OnExit,
    ' and OnExit's return value becomes the result.
    Return OnExit(m_Form.ShowDialog)
  End Function

  Public Property ShowInTaskbar() As Boolean
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether the form is displayed in the Windows taskbar.")> _
    Get
      Return m_Form.ShowInTaskbar
    End Get
    Set(ByVal Value As Boolean)
      m_Form.ShowInTaskbar = Value
      OnExit()
    End Set
  End Property

  Public Property StartPosition() As FormStartPosition
    <Global.System.ComponentModel.Description("Gets or sets the starting position of the form at run time.")> _
    Get
      Return m_Form.StartPosition
    End Get
    Set(ByVal Value As FormStartPosition)
      m_Form.StartPosition = Value
      OnExit()
    End Set
  End Property

  Public Overrides Property Top() As Int32
    <Global.System.ComponentModel.Description("Gets or sets the y-coordinate of the form's top edge in pixels.")> _
    Get
      Return m_Form.Top
    End Get
    Set(ByVal Value As Int32)
      m_Form.Top = Value
      ' As with Left, Manual keeps this coordinate when the form is shown.
      m_Form.StartPosition = FormStartPosition.Manual
      OnExit()
    End Set
  End Property

  Public Property TopMost() As Boolean
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether the form should be displayed as the top-most form of your application.")> _
    Get
      Return m_Form.TopMost
    End Get
    Set(ByVal Value As Boolean)
      m_Form.TopMost = Value
      OnExit()
    End Set
  End Property

  Public Property TransparencyKey() As Color
    <Global.System.ComponentModel.Description("Gets or sets the color that will represent transparent areas of the form.")> _
    Get
      Return New Color(m_Form.TransparencyKey)
    End Get
    Set(ByVal Value As Color)
      m_Form.TransparencyKey = Value.Detach()
      OnExit()
    End Set
  End Property

  Public Property WindowState() As FormWindowState
    <Global.System.ComponentModel.Description("Gets or sets the form's window state.")> _
    Get
      Return m_Form.WindowState
    End Get
    Set(ByVal Value As FormWindowState)
      m_Form.WindowState = Value
      OnExit()
    End Set
  End Property

#End Region

#Region " Begin Events "

  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Sub OnActivated(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_Form.Activated

    ' With no Activated code nothing is queued; otherwise an EventArgs carrying the code and this
    ' wrapper, not the native sender, goes onto System.MessageQueue.
    If m_Activated.Length = 0 Then Exit Sub
    Dim E1 As New EventArgs()
    E1.EventString = m_Activated
    E1.Sender = Me
    System.MessageQueue.Add(E1)

  End Sub

  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Sub OnClosed(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_Form.Closed
    ' Unlike the other handlers, this queues an entry even when no Closed code is set, with an
    ' empty EventString.
    Dim E1 As New EventArgs()
    E1.EventString = m_Closed
    E1.Sender = Me
    System.MessageQueue.Add(E1)

  End Sub

  <Global.System.Runtime.InteropServices.ComVisible(False)> _
 Public Sub OnClosing(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles m_Form.Closing

    ' Set before the checks, so IsClosing turns True even when the close goes on to be cancelled.
    m_IsClosing = True
    ' No Closing code, or a close already cancelled by another handler, leaves the native decision
    ' as it stands.
    If m_Closing.Length = 0 OrElse e.Cancel Then Exit Sub
    Dim e1 As New FormClosingEventArgs
    e1.Sender = Me
    e1.Form = Me
    e1.EventString = m_Closing
    ' e.Cancel is always False at this point because the check above exits when it is True, so the
    ' queued args start uncancelled.
    e1.Cancel = e.Cancel
    System.MessageQueue.Add(e1)
    ' Once Closing code is queued the native close is always cancelled, so the window stays open
    ' while that code waits in the queue; with no Closing code the close goes through directly.
    e.Cancel = True

  End Sub

  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Sub OnDeactivate(ByVal sender As Object, ByVal E As Global.System.EventArgs) Handles m_Form.Deactivate

    ' Same pattern as OnActivated: skip when no Deactivate code is set, otherwise queue it with
    ' this Form as sender.
    If m_Deactivate.Length = 0 Then Exit Sub
    Dim E1 As New EventArgs()
    E1.EventString = Me.m_Deactivate
    E1.Sender = Me
    System.MessageQueue.Add(E1)

  End Sub

  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Sub OnLoad(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_Form.Load

    ' Load fires once, before the form is first shown; its code is queued like the other events
    ' rather than run here.
    If m_Load.Length = 0 Then Exit Sub
    Dim E1 As New EventArgs()
    E1.EventString = Me.m_Load
    E1.Sender = Me
    System.MessageQueue.Add(E1)

  End Sub

  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Sub OnMdiChildActivate(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_Form.MdiChildActivate

    ' Raised on the MDI container when a child is activated or closed; the queued sender is the
    ' container's wrapper, not the child.
    If m_MdiChildActivate.Length = 0 Then Exit Sub
    Dim E1 As New EventArgs()
    E1.EventString = Me.m_MdiChildActivate
    E1.Sender = Me
    System.MessageQueue.Add(E1)

  End Sub

  <Global.System.Runtime.InteropServices.ComVisible(False)> _
  Public Sub OnResize(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_Form.Resize

    ' Resize fires repeatedly while the user drags a border, so each step queues its own entry
    ' when Resize code is set.
    If m_Resize.Length = 0 Then Exit Sub
    Dim E1 As New EventArgs()
    E1.EventString = m_Resize
    E1.Sender = Me
    System.MessageQueue.Add(E1)

  End Sub

#End Region


End Class

''' <summary>
''' Native Windows Forms form that stores whatever object is attached to it and returns it from
''' Detach; for forms built by Form that object is the wrapping Form, which is how native lookups
''' get back to the wrapper.
''' </summary>
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Public Class FormEx
  Inherits Global.System.Windows.Forms.Form
  Implements [Global].IConnect
  Private m_Object As Object = Nothing

#Region " Attach/Detach "
  Public Function Attach(ByVal value As Object) As Object Implements [Global].IConnect.Attach
    m_Object = value
  End Function

  Public Function Detach() As Object Implements [Global].IConnect.Detach
    Return m_Object
  End Function
#End Region

End Class
