' Holds the key data for KeyDown and KeyUp events as plain settable properties, each backed by its
' own field. KeyDownEventArgs and KeyUpEventArgs inherit it and add only the step that publishes
' the instance on the sending control.
Imports System.Windows.Forms

<Global.System.ComponentModel.Description("Provides data for the KeyDown or KeyUp event."), _
Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.AutoDual), _
Global.System.Runtime.InteropServices.ProgId(""), _
Global.System.Runtime.InteropServices.GuidAttribute("8DB08F82-B459-4f1f-980C-9F6A08FA3175")> _
Public Class KeyEventArgs
  Inherits EventArgs
  Private m_Alt As Boolean = False
  Private m_Control As Boolean = False
  ''' <summary>
  ''' Friend, so other code in this assembly can fill the key code and modifiers directly.
  ''' </summary>
  Friend m_KeyCode As Keys = Keys.None
  Friend m_Modifiers As Keys = Keys.None
  Private m_Shift As Boolean = False

  Public Sub New()
    MyBase.New()
  End Sub

#Region " Begin Properties "

  ''' <summary>
  ''' Alt, Control and Shift are separate fields from Modifiers; nothing here keeps the flags and
  ''' the Modifiers value in step, so each must be set on its own.
  ''' </summary>
  Public Property Alt() As Boolean
    <Global.System.ComponentModel.Description("Gets a value indicating whether the ALT key was pressed.")> _
    Get
      Return m_Alt
    End Get
    Set(ByVal Value As Boolean)
      m_Alt = Value
    End Set
  End Property

  Public Property Control() As Boolean
    <Global.System.ComponentModel.Description("Gets a value indicating whether the CTRL key was pressed.")> _
    Get
      Return m_Control
    End Get
    Set(ByVal Value As Boolean)
      m_Control = Value
    End Set
  End Property

  Public Property KeyCode() As Keys
    <Global.System.ComponentModel.Description("Gets the keyboard code for a KeyDown or KeyUp event.")> _
    Get
      Return m_KeyCode
    End Get
    Set(ByVal Value As Keys)
      m_KeyCode = Value
    End Set
  End Property

  Public Property Modifiers() As Keys
    <Global.System.ComponentModel.Description("Gets the modifier flags for a KeyDown or KeyUp event. This indicates which combination of modifier keys (CTRL, SHIFT, and ALT) were pressed.")> _
    Get
      Return m_Modifiers
    End Get
    Set(ByVal Value As Keys)
      m_Modifiers = Value
    End Set
  End Property

  Public Property Shift() As Boolean
    <Global.System.ComponentModel.Description("Gets a value indicating whether the SHIFT key was pressed.")> _
    Get
      Return m_Shift
    End Get
    Set(ByVal Value As Boolean)
      m_Shift = Value
    End Set
  End Property

#End Region


End Class
