' Wraps a Windows Forms control so that script callers can use it through Kixforms types. Almost
' every property and method forwards to the wrapped control held in m_Control. Getters build
' Kixforms wrapper objects around the values they read, and setters unwrap their arguments with
' Detach. Event properties such as Click store a script string. The Handles-based procedures at
' the end turn each raised Windows Forms event into a Kixforms event-args object that carries that
' string and this wrapper, and add it to MessageQueue; the event is skipped when the string is
' empty. A control must be supplied through the constructor or Attach before any other member is
' used, and several getters, setters and methods also pass through OnExit.
Imports System.Drawing
''' <summary>
''' AutoDual makes COM build a dual class interface from this class's public members in declaration
''' order. Adding, removing or reordering public members therefore changes the interface layout that
''' COM clients are bound to, while the Guid fixes the class identity they look up.
''' </summary>
<Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.AutoDual)> _
<Global.System.Runtime.InteropServices.ProgId("")> _
<Global.System.Runtime.InteropServices.Guid("B4E7C8AD-1536-45F4-9910-84FDFF595D66")> _
<ComponentModel.Description("Defines the base class for controls, which are components with visual representation.")> _
Public Class Control
    Inherits Component

    ''' <summary>
    ''' Declared WithEvents so that every Handles clause below binds to whichever control this field
    ''' currently holds. Assigning a new control unhooks the handlers from the old one and hooks
    ''' them to the new one. While the field is Nothing, no events arrive and every forwarding
    ''' member throws NullReferenceException.
    ''' </summary>
    Friend WithEvents m_Control As Global.System.Windows.Forms.Control

    ''' <summary>
    ''' Called with no argument, this leaves the wrapper empty until Attach is called later with a
    ''' real control.
    ''' </summary>
    Public Sub New(Optional ByVal control As Global.System.Windows.Forms.Control = Nothing)
        MyBase.New()
        ' Going through Attach rather than setting the field directly means the base class is
        ' handed the same control as this class.
        Me.Attach(control)
    End Sub

#If ExcludeNonWrapped = "" Then

    ''' <summary>
    ''' Each of these strings holds the script for one event. The matching OnOn handler queues a
    ''' message only when the string's Length is nonzero, so the default empty string means the
    ''' event is ignored. The handlers read Length directly, so these fields must hold a string,
    ''' never Nothing.
    ''' </summary>
    Private m_Click As String = ""
    Private m_ControlAdded As String = ""
    Private m_ControlRemoved As String = ""
    Private m_DoubleClick As String = ""
    Private m_Enter As String = ""
    Private m_KeyDown As String = ""
    Private m_KeyPress As String = ""
    Private m_KeyUp As String = ""
    Private m_Leave As String = ""
    Private m_LocationChanged As String = ""
    Private m_Move As String = ""
    Private m_MouseEnter As String = ""
    Private m_MouseLeave As String = ""
    Private m_MouseHover As String = ""
    Private m_MouseDown As String = ""
    Private m_MouseMove As String = ""
    Private m_MouseUp As String = ""
    Private m_Paint As String = ""
    Private m_SizeChanged As String = ""
    Private m_TextChanged As String = ""

    ' Events Arguments

    Private m_ControlEventArgs As New ControlEventArgs
    Private m_ControlAddedEventArgs As New ControlAddedEventArgs
    Private m_ControlRemovedEventArgs As New ControlRemovedEventArgs
    Private m_KeyDownEventArgs As New KeyDownEventArgs
    Private m_KeyPressEventArgs As New KeyPressEventArgs
    Private m_KeyUpEventArgs As New KeyUpEventArgs
    Private m_MouseEventArgs As New MouseEventArgs
    Private m_MouseDownEventArgs As New MouseEventArgs
    Private m_MouseMoveEventArgs As New MouseEventArgs
    Private m_MouseUpEventArgs As New MouseEventArgs
    Private m_PaintEventArgs As New PaintEventArgs

    ''' <summary>
    ''' Hidden from COM. The parameter is typed Object, so the assignment to m_Control converts it
    ''' at run time. An object that is not a Windows Forms control fails that conversion with
    ''' InvalidCastException.
    ''' </summary>
    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Overloads Function Attach(ByVal control As Object) As Object
        ' This assignment also moves all the WithEvents handlers onto the new control.
        m_Control = control
        ' The base class receives the converted field rather than the raw argument, so both layers
        ' refer to the same object.
        MyBase.Attach(m_Control)
    End Function

    ''' <summary>
    ''' Hidden from COM. Hands back the wrapped control without clearing m_Control, so afterwards
    ''' this wrapper still forwards to it and still receives its events.
    ''' </summary>
    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Overloads Function Detach() As Global.System.Windows.Forms.Control
        Return (m_Control)
    End Function

    Public Property Anchor() As Global.System.Windows.Forms.AnchorStyles
        <ComponentModel.Description("Gets or sets which edges of the control are anchored to the edges of its container.")> _
        Get
            Return m_Control.Anchor
        End Get
        Set(ByVal Value As Global.System.Windows.Forms.AnchorStyles)
            m_Control.Anchor = Value
        End Set
    End Property

    Public Property BackColor() As Kixforms.Color
        <ComponentModel.Description("Gets or sets the background color for the control.")> _
        Get
            ' Each read builds a new Kixforms.Color around the control's current color. Two reads
            ' therefore give two distinct wrapper objects, so compare the colors they hold, not
            ' the wrappers themselves.
            Return (New Kixforms.Color(m_Control.BackColor))
        End Get
        Set(ByVal Value As Kixforms.Color)
            ' Detach takes the Windows Forms value back out of the wrapper before it is assigned.
            m_Control.BackColor = Value.Detach
        End Set
    End Property

    Public Property BackgroundImage() As Kixforms.Image
        <ComponentModel.Description("Gets or sets the background image displayed in the control.")> _
        Get
            ' Goes through ParseImage instead of constructing a wrapper directly, as the other
            ' getters do.
            Return (ParseImage(m_Control.BackgroundImage))
        End Get
        Set(ByVal Value As Kixforms.Image)
            m_Control.BackgroundImage = Value.Detach
            ' The same OnExit(Nothing) call follows a change in several other setters and methods
            ' of this class.
            OnExit(Nothing)
        End Set
    End Property

    <ComponentModel.Description("Prevents the control from drawing until the EndUpdate method is called.")> _
    Public Overridable Sub BeginUpdate()
        ' WM_SETREDRAW with wParam 0 tells Windows to stop redrawing the window. Changes are still
        ' applied, but nothing is painted until EndUpdate turns redraw back on. Reading Handle
        ' creates the window handle first if it does not exist yet.
        SendMessage(m_Control.Handle, WM_SETREDRAW, 0, 0)
        OnExit(Nothing)
    End Sub

    Public ReadOnly Property Bottom() As Integer
        <ComponentModel.Description("Gets the distance between the bottom edge of the control and the top edge of its container's client area.")> _
        Get
            ' Equal to Top plus Height in the container's coordinates. For example, Top 10 and
            ' Height 25 give 35.
            Return (m_Control.Bottom)
        End Get
    End Property

    Public Property Bounds() As Rectangle
        <ComponentModel.Description("Gets or sets the size and location of the control.")> _
        Get
            ' Wraps the control's Bounds, position and size together. The setter unwraps its
            ' argument and moves and resizes the control in one assignment.
            Return (New Rectangle(m_Control.Bounds))
        End Get
        Set(ByVal Value As Rectangle)
            m_Control.Bounds = Value.Detach
        End Set
    End Property

    <ComponentModel.Description("Brings the control to the front of the z-order.")> _
    Public Sub BringToFront()
        m_Control.BringToFront()
    End Sub

    Public ReadOnly Property CanFocus() As Boolean
        <ComponentModel.Description("Gets a value indicating whether the control can receive focus.")> _
        Get
            Return (m_Control.CanFocus)
        End Get
    End Property

    Public Property Capture() As Boolean
        <ComponentModel.Description("Gets or sets a value indicating whether the control has captured the mouse.")> _
        Get
            Return (m_Control.Capture)
        End Get
        Set(ByVal Value As Boolean)
            m_Control.Capture = Value
        End Set
    End Property

    <ComponentModel.Description("Centers the control inside its container.")> _
    Public Overridable Sub Center()
        ' The control must already have a parent. With no container, reading ClientSize below
        ' throws NullReferenceException.
        Dim container As Global.System.Windows.Forms.Control = m_Control.Parent
        ' Each offset uses "/", which yields a Double, and converting it back to Integer for the
        ' Point rounds halves to even. A 100-wide control in a 301-wide client area gets
        ' (301-100)/2 = 100.5, stored as 100; in a 303-wide area, 101.5 becomes 102. A control
        ' wider than its container gets a negative offset: 500 in 300 gives -100, so it overhangs
        ' both sides equally.
        m_Control.Location = New Global.System.Drawing.Point( _
            (container.ClientSize.Width - m_Control.Width) / 2, _
            (container.ClientSize.Height - m_Control.Height) / 2)
    End Sub

    Public Property Click() As String
        <ComponentModel.Description("Gets or sets the code to execute when the control is clicked.")> _
        Get
            ' Returns the stored script text only; the control itself knows nothing of it.
            ' OnOnClick reads the same field when the click happens.
            Return (m_Click)
        End Get
        Set(ByVal Value As String)
            m_Click = Value
        End Set
    End Property

    Public Property ClientHeight() As Integer
        <ComponentModel.Description("Gets or sets the height of the client area of the control.")> _
        Get
            Return (m_Control.ClientSize.Height)
        End Get
        Set(ByVal Value As Integer)
            ' Only the client height changes. The current client width is read and written back
            ' unchanged, so a 200x150 client area set to height 300 becomes 200x300.
            m_Control.ClientSize = New Global.System.Drawing.Size(m_Control.ClientSize.Width, Value)
        End Set
    End Property

    Public ReadOnly Property ClientRectangle() As Rectangle
        <ComponentModel.Description("Gets the rectangle that represents the client area of the control.")> _
        Get
            ' Read-only, and measured from the client area's own origin, so its X and Y are 0
            ' whatever the control's Location is.
            Return (New Rectangle(m_Control.ClientRectangle))
        End Get
    End Property

    Public Property ClientSize() As Size
        <ComponentModel.Description("Gets or sets the height and width of the client area of the control.")> _
        Get
            Return (New Size(m_Control.ClientSize))
        End Get
        Set(ByVal Value As Size)
            ' Sets both client dimensions at once, unlike ClientHeight and ClientWidth, which each
            ' keep the other dimension, and then calls OnExit.
            m_Control.ClientSize = Value.Detach
            OnExit(Nothing)
        End Set
    End Property

    Public Property ClientWidth() As Integer
        <ComponentModel.Description("Gets or sets the width (in pixels) of the client area of the control.")> _
        Get
            Return (m_Control.ClientSize.Width)
        End Get
        Set(ByVal Value As Integer)
            ' Mirror of ClientHeight: the current client height is kept and only the width is
            ' replaced.
            m_Control.ClientSize = New Global.System.Drawing.Size(Value, m_Control.ClientSize.Height)
        End Set
    End Property

    Public Property ContextMenu() As Kixforms.ContextMenu
        <ComponentModel.Description("Gets or sets the shortcut menu associated with the control.")> _
        Get
            ' A new ContextMenu wrapper is built around the control's current menu on each read.
            Return (New ContextMenu(m_Control.ContextMenu))
        End Get
        Set(ByVal Value As Kixforms.ContextMenu)
            m_Control.ContextMenu = Value.Detach
        End Set
    End Property

    Public Property ControlAdded() As String
        <ComponentModel.Description("Gets or sets the code to execute when a new control is added to the ControlCollection.")> _
        Get
            Return (m_ControlAdded)
        End Get
        Set(ByVal Value As String)
            ' Consulted by OnOnControlAdded each time a child is added to this control's Controls
            ' collection.
            m_ControlAdded = Value
        End Set
    End Property

    Public Property ControlAddedEventArgs() As Kixforms.ControlEventArgs
        <ComponentModel.Description("Provides data for the ControlAdded event.")> _
        Get
            Return (m_ControlAddedEventArgs)
        End Get
        Set(ByVal Value As Kixforms.ControlEventArgs)
            m_ControlAddedEventArgs = Value
        End Set
    End Property

    Public Property ControlRemoved() As String
        <ComponentModel.Description("Gets or sets the code to execute when a control is removed from the ControlCollection.")> _
        Get
            Return (m_ControlRemoved)
        End Get
        Set(ByVal Value As String)
            m_ControlRemoved = Value
        End Set
    End Property

    Public Property ControlRemovedEventArgs() As Kixforms.ControlEventArgs
        <ComponentModel.Description("Provides data for the ControlRemoved event.")> _
        Get
            Return (m_ControlRemovedEventArgs)
        End Get
        Set(ByVal Value As Kixforms.ControlEventArgs)
            m_ControlRemovedEventArgs = Value
        End Set
    End Property

    Public ReadOnly Property Controls() As Kixforms.ControlCollection
        <ComponentModel.Description("Gets the collection of controls contained within the control.")> _
        Get
            ' Each read wraps the control's own child collection in a new
            ' Kixforms.ControlCollection.
            Return (New Kixforms.ControlCollection(m_Control.Controls))
        End Get
    End Property

    <ComponentModel.Description("Forces the creation of the control, including the creation of the handle and any child controls.")> _
    Public Sub CreateControl()
        m_Control.CreateControl()
    End Sub

    <ComponentModel.Description("Creates the Graphics object for the control.")> _
    Public Function CreateGraphics() As Kixforms.Graphics
        ' The returned Graphics draws directly on the control's window. Whatever it draws is
        ' erased by the next repaint, so drawing that must stay belongs in a Paint script.
        Return (New Kixforms.Graphics(m_Control.CreateGraphics))
    End Function

    Public Property Cursor() As Kixforms.Cursor
        <ComponentModel.Description("Gets or sets the cursor that is displayed when the mouse pointer is over the control.")> _
        Get
            Return (New Kixforms.Cursor(m_Control.Cursor))
        End Get
        Set(ByVal Value As Kixforms.Cursor)
            m_Control.Cursor = Value.Detach
        End Set
    End Property

    Public Property Dock() As Global.System.Windows.Forms.DockStyle
        <ComponentModel.Description("Gets or sets which edge of the parent container a control is docked to.")> _
        Get
            Return (m_Control.Dock)
        End Get
        Set(ByVal Value As Global.System.Windows.Forms.DockStyle)
            m_Control.Dock = Value
        End Set
    End Property

    Public Property DoubleClick() As String
        <ComponentModel.Description("Gets or sets the code to execute when the control is double-clicked.")> _
        Get
            Return (m_DoubleClick)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnDoubleClick. A double click on a Windows Forms control normally raises
            ' Click as well, so both scripts can be queued for it.
            m_DoubleClick = Value
        End Set
    End Property

    Public Property Enabled() As Boolean
        <ComponentModel.Description("Gets or sets a value indicating whether the control can respond to user interaction.")> _
        Get
            ' The control's Enabled value goes through OnExit, which returns an Object, and CBool
            ' turns that back into the Boolean this getter returns.
            Return CBool(OnExit(m_Control.Enabled))
        End Get
        Set(ByVal Value As Boolean)
            ' Disabling a container also disables its children for input in Windows Forms,
            ' although their own Enabled settings are kept.
            m_Control.Enabled = Value
            OnExit(Nothing)
        End Set
    End Property

    <ComponentModel.Description("Resumes drawing of the tree view control after drawing is suspended by the BeginUpdate method.")> _
    Public Overridable Sub EndUpdate()
        ' A nonzero wParam, here -1, turns redraw back on. Windows does not repaint what changed
        ' while redraw was off, so Invalidate follows to request a full repaint. This call is
        ' meant to end a BeginUpdate; on its own it only forces that repaint.
        SendMessage(m_Control.Handle, WM_SETREDRAW, -1, 0)
        m_Control.Invalidate()
        OnExit(Nothing)
    End Sub

    Public Property Enter() As String
        <ComponentModel.Description("Gets or sets the code to execute when the control is entered.")> _
        Get
            Return (m_Enter)
        End Get
        Set(ByVal Value As String)
            m_Enter = Value
        End Set
    End Property

    <ComponentModel.Description("Searches the container for a control with the specified name.")> _
    Public Function FindControl(ByVal name As String) As Kixforms.Control
        ' Both sides are uppercased, so the match ignores case: "okbutton" finds a control named
        ' "OKButton".
        name = UCase(name)
        Dim idx As Integer
        Dim ctrl As Kixforms.Control
        Dim conn As IConnect
        ' The search is depth-first pre-order. Each child is tested, then its whole subtree,
        ' before the next child is tried. With duplicate names, a grandchild under the first child
        ' wins over a later direct child. Nothing is returned when nothing matches, including when
        ' there are no children.
        For idx = 0 To m_Control.Controls.Count - 1
            Try
                ' Each child must implement IConnect, and its Detach must yield a
                ' Kixforms.Control. A child that fails either conversion throws here and is
                ' skipped by the empty Catch, and so is its subtree.
                conn = m_Control.Controls(idx)
                ctrl = conn.Detach
                If (UCase(ctrl.Name) = name) Then
                    Return (ctrl)
                Else
                    ' A PropertyGrid's own name can still match, but its inner controls are never
                    ' searched.
                    If (Not TypeOf ctrl Is Kixforms.PropertyGrid) Then
                        ' A Nothing result from the subtree just lets the loop move on to the next
                        ' sibling.
                        ctrl = ctrl.FindControl(name)
                        If (Not ctrl Is Nothing) Then
                            Return (ctrl)
                        End If
                    End If
                End If
            Catch
            End Try
        Next
        Return (Nothing)
    End Function

    <ComponentModel.Description("Retrieves the form that the control is on.")> _
    Public Function FindForm() As Kixforms.Form
        ' FindForm returns the Windows Forms form, and assigning it to a FormEx variable converts
        ' it. The hosting form must therefore be a FormEx or derived from it. The result is
        ' Nothing when the control is not on any form.
        Dim f As Kixforms.FormEx = m_Control.FindForm
        If (Not f Is Nothing) Then
            ' The test checks for the exact type, so a form whose class derives from FormEx is not
            ' unwrapped and the method returns Nothing for it.
            If f.GetType Is GetType(Kixforms.FormEx) Then
                Return (f.Detach)
            End If
        End If
        Return (Nothing)
    End Function

    <ComponentModel.Description("Sets input focus to the control.")> _
    Public Sub Focus()
        ' The Boolean that Windows Forms returns to say whether focus was taken is discarded.
        ' Check Focused afterwards if that matters.
        m_Control.Focus()
    End Sub

    Public ReadOnly Property Focused() As Boolean
        <ComponentModel.Description("Gets a value indicating whether the control has input focus.")> _
        Get
            Return (m_Control.Focused)
        End Get
    End Property

    Public Property Font() As Kixforms.Font
        <ComponentModel.Description("Gets or sets the font of the text displayed by the control.")> _
        Get
            Return (New Kixforms.Font(m_Control.Font))
        End Get
        Set(ByVal Value As Kixforms.Font)
            m_Control.Font = Value.Detach
        End Set
    End Property

    Public Property FontBold() As Boolean
        <ComponentModel.Description("Gets or sets whether the font style is bold.")> _
        Get
            ' FontStyle is a set of bit flags, so Bold is tested with And. For Bold plus Italic (1
            ' Or 2 = 3), 3 And 1 = 1 gives True.
            Return ((m_Control.Font.Style And Global.System.Drawing.FontStyle.Bold) <> 0)
        End Get
        Set(ByVal Value As Boolean)
            ' A Font cannot be changed in place, so a new Font is built from the current name,
            ' size and style and then assigned, even when the bold state already matches.
            Dim fnt As Global.System.Drawing.Font = m_Control.Font
            If Value Then
                ' Or adds Bold and keeps the other flags: Italic (2) becomes Italic plus Bold (3).
                fnt = New Global.System.Drawing.Font(fnt.Name, fnt.Size, fnt.Style Or Global.System.Drawing.FontStyle.Bold)
            Else
                ' And Not clears only Bold: Bold plus Underline (1 Or 4 = 5) becomes Underline
                ' (4).
                fnt = New Global.System.Drawing.Font(fnt.Name, fnt.Size, fnt.Style And Not Global.System.Drawing.FontStyle.Bold)
            End If
            m_Control.Font = fnt
        End Set
    End Property

    Public ReadOnly Property FontHeight() As Integer
        <ComponentModel.Description("Gets the em-size of the font used by this object.")> _
        Get
            ' Font.Height is the font's line spacing in pixels, and that is what this returns.
            Return m_Control.Font.Height
        End Get
    End Property

    Public Property FontName() As String
        <ComponentModel.Description("Gets the face name of the font used by this object.")> _
        Get
            Return (m_Control.Font.Name)
        End Get
        Set(ByVal Value As String)
            Dim fnt As Global.System.Drawing.Font = m_Control.Font
            ' Only the face changes; the current size and style are carried into the new Font.
            m_Control.Font = New Global.System.Drawing.Font(Value, fnt.Size, fnt.Style)
        End Set
    End Property

    Public Property FontSize() As Single
        <ComponentModel.Description("Gets the em-size of the font used by this object.")> _
        Get
            Return (m_Control.Font.Size)
        End Get
        Set(ByVal Value As Single)
            Dim fnt As Global.System.Drawing.Font = m_Control.Font
            ' This Font constructor reads the size in points, and Windows Forms rejects a size of
            ' zero or less with ArgumentException.
            m_Control.Font = New Global.System.Drawing.Font(fnt.Name, Value, fnt.Style)
        End Set
    End Property

    Public Property ForeColor() As Kixforms.Color
        <ComponentModel.Description("Gets or sets the foreground color of the control.")> _
        Get
            Return (New Kixforms.Color(m_Control.ForeColor))
        End Get
        Set(ByVal Value As Kixforms.Color)
            ' Windows Forms controls that have not set their own ForeColor take it from their
            ' parent, so a change here can also show in children.
            m_Control.ForeColor = Value.Detach
        End Set
    End Property

    Public Property Height() As Integer
        <ComponentModel.Description("Gets or sets the height of the control.")> _
        Get
            ' Routed through OnExit and converted back with CInt, like Enabled. The setter below
            ' writes the height directly.
            Return CInt(OnExit(m_Control.Height))
        End Get
        Set(ByVal Value As Integer)
            m_Control.Height = Value
        End Set
    End Property

    <ComponentModel.Description("Retrieves the child control that is located at the specified coordinates.")> _
    Public Function GetChildAtPoint(ByVal pt As Kixforms.Point) As Kixforms.Control
        ' The point is unwrapped and taken in this control's client coordinates. Nothing comes
        ' back when no child lies there. A child that is found is converted to IConnect, so it
        ' must implement that interface.
        Dim ctrl As IConnect = m_Control.GetChildAtPoint(pt.Detach)
        If (Not ctrl Is Nothing) Then
            Return (ctrl.Detach)
        End If
        Return (Nothing)
    End Function

    <ComponentModel.Description("")> _
    Public Function GetNextControl(ByVal control As Kixforms.Control, ByVal forward As Boolean) As Kixforms.Control
        ' Walks this container's tab order from the given control, forward or backward, and wraps
        ' the result through IConnect.
        Return (CType(m_Control.GetNextControl(control.Detach, forward), IConnect).Detach)
    End Function

    <ComponentModel.Description("Conceals the control from the user.")> _
    Public Sub Hide()
        m_Control.Hide()
        ' Hide sets Visible to False, and OnExit is then called as after other visibility changes.
        OnExit(Nothing)
    End Sub

    <ComponentModel.Description("Invalidates a specific region of the control and causes a paint message to be sent to the control.")> _
    Public Sub Invalidate()
        ' Only marks the whole client area as needing paint. The Paint event follows later from
        ' the message loop, whereas Refresh paints at once.
        m_Control.Invalidate()
        OnExit(Nothing)
    End Sub

    Public Property KeyDown() As String
        <ComponentModel.Description("Gets or sets the code to execute when a key is pressed while the control has focus.")> _
        Get
            Return (m_KeyDown)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnKeyDown while the control has focus.
            m_KeyDown = value
        End Set
    End Property

    Public Property KeyDownEventArgs() As KeyEventArgs
        <ComponentModel.Description("Provides data for the KeyDown event.")> _
        Get
            ' The getter returns the stored object, while OnOnKeyDown queues a fresh
            ' KeyDownEventArgs for each key press.
            Return (m_KeyDownEventArgs)
        End Get
        Set(ByVal Value As KeyEventArgs)
            m_KeyDownEventArgs = Value
        End Set
    End Property

    Public Property KeyPress() As String
        <ComponentModel.Description("Gets or sets the code to execute when a key is pressed while the control has focus.")> _
        Get
            Return (m_KeyPress)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnKeyPress, which passes on only the character produced, not the key code.
            m_KeyPress = value
        End Set
    End Property

    Public Property KeyPressEventArgs() As KeyPressEventArgs
        <ComponentModel.Description("Provides data for the KeyPress event.")> _
        Get
            Return (m_KeyPressEventArgs)
        End Get
        Set(ByVal Value As KeyPressEventArgs)
            m_KeyPressEventArgs = Value
        End Set
    End Property

    Public Property KeyUp() As String
        <ComponentModel.Description("Gets or sets the code to execute when a key is released while the control has focus.")> _
        Get
            Return (m_KeyUp)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnKeyUp, which copies the same key fields as KeyDown.
            m_KeyUp = value
        End Set
    End Property

    Public Property KeyUpEventArgs() As KeyEventArgs
        <ComponentModel.Description("Provides data for the KeyUp event.")> _
        Get
            Return (m_KeyUpEventArgs)
        End Get
        Set(ByVal Value As KeyEventArgs)
            m_KeyUpEventArgs = Value
        End Set
    End Property

    Public Property Leave() As String
        <ComponentModel.Description("Gets or sets the code to execute when input focus leaves the control.")> _
        Get
            Return (m_Leave)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnLeave when input focus moves away from this control.
            m_Leave = value
        End Set
    End Property

    Public Overridable Property Left() As Integer
        <ComponentModel.Description("Gets or sets the x-coordinate of a control's left edge in pixels.")> _
        Get
            ' Overridable. Both directions pass through OnExit: the getter wraps the value it
            ' returns, and the setter calls it after the change.
            Return CInt(OnExit(m_Control.Left))
        End Get
        Set(ByVal Value As Integer)
            m_Control.Left = Value
            OnExit(Nothing)
        End Set
    End Property

    Public Property Location() As Point
        <ComponentModel.Description("Gets or sets the coordinates of the upper-left corner of the control relative to the upper-left corner of its container.")> _
        Get
            Return (New Point(m_Control.Location))
        End Get
        Set(ByVal Value As Point)
            ' Moving the control raises both Move and LocationChanged on it, so both scripts, when
            ' set, are queued for one assignment.
            m_Control.Location = Value.Detach
        End Set
    End Property

    Public Property LocationChanged() As String
        <ComponentModel.Description("Gets or sets the code to execute when the Location property value has changed.")> _
        Get
            Return (m_LocationChanged)
        End Get
        Set(ByVal Value As String)
            m_LocationChanged = Value
        End Set
    End Property

    Public ReadOnly Property MouseButtons() As Global.System.Windows.Forms.MouseButtons
        <ComponentModel.Description("Gets a value indicating which of the mouse buttons is in a pressed state.")> _
        Get
            ' A Shared Windows Forms property, so it reports the buttons held down at that moment
            ' anywhere, not just over this control.
            Return (Global.System.Windows.Forms.Control.MouseButtons)
        End Get

    End Property

    Public Property MouseDown() As String
        <ComponentModel.Description("Gets or sets the code to execute when the mouse pointer is over the control and a mouse button is pressed.")> _
        Get
            Return (m_MouseDown)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnMouseDown, which copies the button, click count and position into the
            ' queued message.
            m_MouseDown = value
        End Set
    End Property

    Public Property MouseDownEventArgs() As Kixforms.MouseEventArgs
        <ComponentModel.Description("Gets data for the MouseDown event.")> _
        Get
            Return (m_MouseDownEventArgs)
        End Get
        Set(ByVal Value As Kixforms.MouseEventArgs)
            m_MouseDownEventArgs = Value
        End Set
    End Property

    Public Property MouseEnter() As String
        <ComponentModel.Description("Gets or sets the code to execute when the mouse pointer enters the control.")> _
        Get
            Return (m_MouseEnter)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnMouseEnter each time the pointer crosses into the control.
            m_MouseEnter = value
        End Set
    End Property

    Public Property MouseHover() As String
        <ComponentModel.Description("Gets or sets the code to execute when the mouse pointer hovers over the control.")> _
        Get
            Return (m_MouseHover)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnMouseHover. Windows Forms raises hover at most once per entry into the
            ' control, until the pointer leaves and enters again.
            m_MouseHover = value
        End Set
    End Property

    Public Property MouseLeave() As String
        <ComponentModel.Description("Gets or sets the code to execute when the mouse pointer leaves the control.")> _
        Get
            Return (m_MouseLeave)
        End Get
        Set(ByVal Value As String)
            m_MouseLeave = value
        End Set
    End Property

    Public Property MouseMove() As String
        <ComponentModel.Description("Gets or sets the code to execute when the mouse pointer is moved over the control.")> _
        Get
            Return (m_MouseMove)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnMouseMove. Move events come at a high rate, so a script here adds a
            ' queued message for each of them.
            m_MouseMove = value
        End Set
    End Property

    Public Property MouseMoveEventArgs() As Kixforms.MouseEventArgs
        <ComponentModel.Description("Provides data for the MouseMove event.")> _
        Get
            Return (m_MouseMoveEventArgs)
        End Get
        Set(ByVal Value As Kixforms.MouseEventArgs)
            m_MouseMoveEventArgs = Value
        End Set
    End Property

    Public ReadOnly Property MousePosition() As Kixforms.Point
        <ComponentModel.Description("Gets the position of the mouse cursor in screen coordinates.")> _
        Get
            ' Also Shared, in screen coordinates regardless of this control; PointToClient
            ' converts it to this control's coordinates.
            Return (New Point(Global.System.Windows.Forms.Control.MousePosition))
        End Get
    End Property

    Public Property MouseUp() As String
        <ComponentModel.Description("Occurs when the mouse pointer is over the control and a mouse button is released.")> _
        Get
            Return (m_MouseUp)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnMouseUp when a button is released over the control.
            m_MouseUp = Value

        End Set
    End Property

    Public Property MouseUpEventArgs() As MouseEventArgs
        <ComponentModel.Description("Provides data for the MouseUp event.")> _
        Get
            Return (m_MouseUpEventArgs)
        End Get
        Set(ByVal Value As Kixforms.MouseEventArgs)
            m_MouseUpEventArgs = Value
        End Set
    End Property

    Public Property Move() As String
        <ComponentModel.Description("Gets or sets the code to execute when the control is moved.")> _
        Get
            Return (m_Move)
        End Get
        Set(ByVal Value As String)
            m_Move = value
        End Set
    End Property

    Public Property Name() As String
        <ComponentModel.Description("Gets or sets the name of the control.")> _
        Get
            ' FindControl matches against this value, ignoring case.
            Return (m_Control.Name)
        End Get
        Set(ByVal Value As String)
            m_Control.Name = value
        End Set
    End Property

    Public Property Paint() As String
        <ComponentModel.Description("Gets or sets the code to execute when the control is redrawn.")> _
        Get
            Return (m_Paint)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnPaint on every repaint, including the repaints caused by Invalidate,
            ' Refresh and EndUpdate.
            m_Paint = value
        End Set
    End Property

    Public Property PaintEventArgs() As Kixforms.PaintEventArgs
        <ComponentModel.Description("Provides data for the Paint event.")> _
        Get
            Return (m_PaintEventArgs)
        End Get
        Set(ByVal Value As Kixforms.PaintEventArgs)
            m_PaintEventArgs = Value
        End Set
    End Property

    Public Overridable Property Parent() As Object
        <ComponentModel.Description("Gets or sets the parent container of the control.")> _
        Get
            ' The container must implement IConnect. Its Detach result is returned as Object, so
            ' it may be a form wrapper or a control wrapper.
            Return (CType(m_Control.Parent, IConnect).Detach)
        End Get
        Set(ByVal Value As Object)
            ' Value is typed Object, so Detach is bound at run time. The argument must offer a
            ' Detach that yields a Windows Forms control.
            m_Control.Parent = Value.Detach
        End Set
    End Property

    <ComponentModel.Description("Computes the location of the specified screen point into client coordinates.")> _
    Public Function PointToClient(ByVal p As Kixforms.Point) As Kixforms.Point
        ' Worked example: if the client origin is at screen point (100,200), the screen point
        ' (150,260) becomes client point (50,60).
        Return (New Point(m_Control.PointToClient(p.Detach)))
    End Function

    <ComponentModel.Description("Computes the location of the specified client point into screen coordinates.")> _
    Public Function PointToScreen(ByVal p As Kixforms.Point) As Kixforms.Point
        ' The inverse of PointToClient: with the same origin, client point (50,60) becomes screen
        ' point (150,260).
        Return (New Point(m_Control.PointToScreen(p.Detach)))
    End Function

    Public ReadOnly Property ProductName() As String
        <ComponentModel.Description("Gets the product name of the assembly containing the control.")> _
        Get
            ' Windows Forms reads this from the assembly that defines the wrapped control's type,
            ' not from the script.
            Return (m_Control.ProductName)
        End Get
    End Property

    Public ReadOnly Property ProductVersion() As String
        <ComponentModel.Description("Gets the version of the assembly containing the control.")> _
        Get
            Return (m_Control.ProductVersion)
        End Get
    End Property

    <ComponentModel.Description("Forces the control to invalidate its client area and immediately redraw itself and any child controls.")> _
    Public Sub Refresh()
        ' Invalidates the control and its children and then paints them at once, before returning.
        m_Control.Refresh()
    End Sub

    <ComponentModel.Description("Resets the BackgroundImage property to its default value.")> _
    Public Sub ResetBackgroundImage()
        ' Clears the image directly rather than going through the BackgroundImage setter, and then
        ' calls OnExit in the same way.
        m_Control.BackgroundImage = Nothing
        OnExit(Nothing)
    End Sub

    <ComponentModel.Description("Resumes normal layout logic. Optionally forces an immediate layout of pending layout requests.")> _
    Public Sub ResumeLayout(Optional ByVal ResumeLayout As Boolean = False)
        ' The parameter is passed as performLayout. False, the default, only lifts the suspension;
        ' True also applies the layout requests that were queued while suspended. Suspensions
        ' nest, so layout resumes only after every SuspendLayout call has been matched.
        m_Control.ResumeLayout(ResumeLayout)
    End Sub

    Public ReadOnly Property Right() As Integer
        <ComponentModel.Description("Gets the distance between the right edge of the control and the left edge of its container.")> _
        Get
            ' Equal to Left plus Width, for example 20 + 80 = 100.
            Return (m_Control.Right)
        End Get
    End Property

    <ComponentModel.Description("Activates a control.")> _
    Public Sub [Select]()
        ' Brackets are needed because Select is a Visual Basic keyword.
        m_Control.Select()
    End Sub

    <ComponentModel.Description("Sends the control to the back of the z-order.")> _
    Public Sub SendToBack()
        m_Control.SendToBack()
    End Sub

    <ComponentModel.Description("Displays the control to the user.")> _
    Public Sub Show()
        m_Control.Show()
        ' Show sets Visible to True, and OnExit follows as in the Visible setter.
        OnExit(Nothing)
    End Sub

    <ComponentModel.TypeConverter(GetType(SizeConverter))> _
    Public Property Size() As Kixforms.Size
        <ComponentModel.Description("Gets or sets the height and width of the control.")> _
        Get
            Return (New Size(m_Control.Size))
        End Get
        Set(ByVal Value As Kixforms.Size)
            m_Control.Size = Value.Detach
        End Set
    End Property

    Public Property SizeChanged() As String
        <ComponentModel.Description("Gets or sets the code to execute when the Size property value changes.")> _
        Get
            Return (m_SizeChanged)
        End Get
        Set(ByVal Value As String)
            ' Read by OnOnSizeChanged, which fires for changes made through Size, Width, Height,
            ' Bounds or the client-size members.
            m_SizeChanged = value
        End Set
    End Property

    <ComponentModel.Description("Temporarily suspends the layout logic for the control.")> _
    Public Sub SuspendLayout()
        ' Must be paired with ResumeLayout, or layout stays suspended for this control.
        m_Control.SuspendLayout()
    End Sub

    Public Property TabIndex() As Integer
        <ComponentModel.Description("Gets or sets the tab order of the control within its container.")> _
        Get
            Return (m_Control.TabIndex)
        End Get
        Set(ByVal Value As Integer)
            ' Only orders this control among its siblings in the same container; GetNextControl
            ' follows this order.
            m_Control.TabIndex = Value
        End Set
    End Property

    Public Property TabStop() As Boolean
        <ComponentModel.Description("Gets or sets a value indicating whether the user can give the focus to this control using the TAB key.")> _
        Get
            Return (m_Control.TabStop)
        End Get
        Set(ByVal Value As Boolean)
            m_Control.TabStop = Value
        End Set
    End Property

    Public Property Tag() As Object
        <ComponentModel.Description("Gets or sets the object that contains data about the control.")> _
        Get
            ' Stores any object, which comes back unchanged.
            Return (m_Control.Tag)
        End Get
        Set(ByVal Value As Object)
            m_Control.Tag = Value
        End Set
    End Property

    Public Overridable Property Text() As String
        <ComponentModel.Description("Gets or sets the text associated with this control.")> _
        Get
            ' Goes through OnExit and CStr, and the setter calls OnExit after the change.
            ' Assigning a different value raises TextChanged, so a TextChanged script that changes
            ' Text queues another message.
            Return CStr(OnExit(m_Control.Text))
        End Get
        Set(ByVal Value As String)
            m_Control.Text = Value
            OnExit(Nothing)
        End Set
    End Property

    Public Property TextChanged() As String
        <ComponentModel.Description("Gets or sets the code to execute when the Text property changes.")> _
        Get
            Return (m_TextChanged)
        End Get
        Set(ByVal Value As String)
            m_TextChanged = value
        End Set
    End Property

    Public Overridable Property Top() As Integer
        <ComponentModel.Description("Gets or sets the y-coordinate of the control's top edge in pixels.")> _
        Get
            ' Routed through OnExit like Left, but the setter writes the value directly without
            ' calling it.
            Return CInt(OnExit(m_Control.Top))
        End Get
        Set(ByVal Value As Integer)
            m_Control.Top = Value
        End Set
    End Property

    Public ReadOnly Property TopLevelControl() As Kixforms.Control
        <ComponentModel.Description("Gets the parent control that is not parented by another Windows Forms control. Typically, this is the outermost Form that the control is contained in.")> _
        Get
            ' The outermost control must implement IConnect for its Detach to be reached.
            Return (CType(m_Control.TopLevelControl, IConnect).Detach)
        End Get
    End Property

    <ComponentModel.Description("Causes the control to redraw the invalidated regions with its client area.")> _
    Public Sub Update()
        ' Paints any areas already invalidated, straight away; when nothing is invalid it returns
        ' without painting.
        m_Control.Update()
    End Sub

    Public Property UseWaitCursor() As Boolean
        <ComponentModel.Description("Gets or sets a value indicating whether to use the wait cursor for the current control and all child controls.")> _
        Get
            ' Compares references with the shared WaitCursor, so the result is True only when
            ' exactly that cursor is set on this control.
            If m_Control.Cursor Is Global.System.Windows.Forms.Cursors.WaitCursor Then
                Return (True)
            Else
                Return (False)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                m_Control.Cursor = Global.System.Windows.Forms.Cursors.WaitCursor
            Else
                ' Turning the flag off always sets Default, so a custom cursor assigned earlier is
                ' not restored.
                m_Control.Cursor = Global.System.Windows.Forms.Cursors.Default
            End If
        End Set
    End Property

    Public Property Visible() As Boolean
        <ComponentModel.Description("Gets or sets a value indicating whether the control is displayed.")> _
        Get
            ' As with Enabled, the value passes through OnExit and is converted back with CBool.
            Return CBool(OnExit(m_Control.Visible))
        End Get
        Set(ByVal Value As Boolean)
            m_Control.Visible = Value
            OnExit(Nothing)
        End Set
    End Property

    Public Property Width() As Integer
        <ComponentModel.Description("Gets or sets the width of the control.")> _
        Get
            ' Via OnExit like Height, and the setter likewise writes the value directly.
            Return CInt(OnExit(m_Control.Width))
        End Get
        Set(ByVal Value As Integer)
            m_Control.Width = Value
        End Set
    End Property

    ''' <summary>
    ''' These handlers are hidden from COM, as Attach and Detach are. Windows Forms calls them
    ''' through the WithEvents binding on m_Control.
    ''' </summary>
    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnClick(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.Click
        ' Length converts to Boolean, so any script of one or more characters passes. The queued
        ' message names this wrapper as Sender, not the Windows Forms sender. The script does not
        ' run here; it is only added to the queue.
        If m_Click.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_Click
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnControlAdded(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.ControlEventArgs) _
        Handles m_Control.ControlAdded
        If m_ControlAdded.Length Then
            Dim ea As New ControlAddedEventArgs
            ' Both Form and Sender receive this wrapper.
            ea.Form = Me
            ea.Sender = Me
            ' The added child must implement IConnect, or this conversion throws from inside the
            ' Windows Forms event.
            ea.Control = CType(e.Control, IConnect).Detach
            ea.EventString = m_ControlAdded
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnControlRemoved(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.ControlEventArgs) _
        Handles m_Control.ControlRemoved
        If m_ControlRemoved.Length Then
            Dim ea As New ControlRemovedEventArgs
            ' Filled in the same way as for ControlAdded, and the removed child must implement
            ' IConnect as well.
            ea.Form = Me
            ea.Sender = Me
            ea.Control = CType(e.Control, IConnect).Detach
            ea.EventString = m_ControlRemoved
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnDoubleClick(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.DoubleClick
        If m_DoubleClick.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_DoubleClick
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnEnter(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.Enter
        If m_Enter.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_Enter
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnKeyDown(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.KeyEventArgs) _
        Handles m_Control.KeyDown
        If m_KeyDown.Length Then
            Dim ea As New KeyDownEventArgs
            ea.Sender = Me
            ea.EventString = m_KeyDown
            ' Key fields are copied one by one, and the Windows Forms args are not stored. Handled
            ' and SuppressKeyPress therefore cannot be set from the queued message.
            ea.Alt = e.Alt
            ea.Control = e.Control
            ea.KeyCode = e.KeyCode
            ea.Modifiers = e.Modifiers
            ea.Shift = e.Shift
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnKeyPress(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.KeyPressEventArgs) _
        Handles m_Control.KeyPress
        If m_KeyPress.Length Then
            Dim ea As New KeyPressEventArgs
            ea.Sender = Me
            ea.EventString = m_KeyPress
            ' Only the resulting character is kept, so keys that produce no character, such as
            ' arrows, raise KeyDown and KeyUp but not this event.
            ea.KeyChar = e.KeyChar
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnKeyUp(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.KeyEventArgs) _
        Handles m_Control.KeyUp
        If m_KeyUp.Length Then
            Dim ea As New KeyUpEventArgs
            ea.Sender = Me
            ea.EventString = m_KeyUp
            ea.Alt = e.Alt
            ea.Control = e.Control
            ea.KeyCode = e.KeyCode
            ea.Modifiers = e.Modifiers
            ea.Shift = e.Shift
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnLeave(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.Leave
        If m_Leave.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_Leave
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnLocationChanged(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.LocationChanged
        ' Assigning Left, Top, Location or Bounds from script raises this on the control as well.
        If m_LocationChanged.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_LocationChanged
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnMouseDown(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.MouseEventArgs) _
        Handles m_Control.MouseDown
        If m_MouseDown.Length Then
            Dim ea As New Kixforms.MouseDownEventArgs
            ' X and Y are in this control's client coordinates, and Clicks counts the clicks in a
            ' row, for example 2 on a double click.
            ea.Clicks = e.Clicks
            ea.Button = e.Button
            ea.X = e.X
            ea.Y = e.Y
            ea.Sender = Me
            ea.EventString = m_MouseDown
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnMouseEnter(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.MouseEnter
        If m_MouseEnter.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_MouseEnter
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnMouseHover(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.MouseHover
        If m_MouseHover.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_MouseHover
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnMouseLeave(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.MouseLeave
        If m_MouseLeave.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_MouseLeave
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnMouseMove(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.MouseEventArgs) _
        Handles m_Control.MouseMove
        If m_MouseMove.Length Then
            Dim ea As New Kixforms.MouseMoveEventArgs
            ea.Sender = Me
            ' This message also sets Control to this wrapper, alongside Sender.
            ea.Control = Me
            ea.Clicks = e.Clicks
            ea.Button = e.Button
            ea.X = e.X
            ea.Y = e.Y
            ea.EventString = m_MouseMove
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnMouseUp(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.MouseEventArgs) _
        Handles m_Control.MouseUp
        If m_MouseUp.Length Then
            Dim ea As New Kixforms.MouseUpEventArgs
            ea.Sender = Me
            ea.Clicks = e.Clicks
            ea.Button = e.Button
            ea.X = e.X
            ea.Y = e.Y
            ea.EventString = m_MouseUp
            ' As in the mouse-move message, Control is set to this wrapper.
            ea.Control = Me
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnMove(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.Move
        If m_Move.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_Move
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnPaint(ByVal sender As Object, _
        ByVal e As Global.System.Windows.Forms.PaintEventArgs) _
        Handles m_Control.Paint
        If m_Paint.Length Then
            Dim ea As New Kixforms.PaintEventArgs
            ea.Sender = Me
            ea.EventString = m_Paint
            ' The queued message outlives this callback, whereas e.Graphics is disposed once
            ' painting ends. A separate Graphics is therefore created from the control for the
            ' message to carry.
            ea.Graphics = New Kixforms.Graphics(Me.m_Control.CreateGraphics)
            ' The clip rectangle is wrapped at once, so it keeps the area to repaint after the
            ' callback ends.
            ea.ClipRectangle = New Rectangle(e.ClipRectangle)
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnSizeChanged(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.SizeChanged
        If m_SizeChanged.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_SizeChanged
            MessageQueue.Add(ea)
        End If
    End Sub

    <Global.System.Runtime.InteropServices.ComVisible(False)> _
    Public Sub OnOnTextChanged(ByVal sender As Object, _
        ByVal e As Global.System.EventArgs) _
        Handles m_Control.TextChanged
        ' As with Text, a script here that assigns a new Text raises this handler again and queues
        ' one more message.
        If m_TextChanged.Length Then
            Dim ea As New EventArgs
            ea.Sender = Me
            ea.EventString = m_TextChanged
            MessageQueue.Add(ea)
        End If
    End Sub

#End If

End Class
