''' <summary>
''' Carries a ListView ItemCheck change through the message queue and applies it afterwards.
''' PreProcess publishes this instance on the sending ListView wrapper. PostProcess then writes
''' NewValue, which has a setter, onto the native item at Index.
''' </summary>
<Global.System.Runtime.InteropServices.ProgId(""), _
Global.System.Runtime.InteropServices.GuidAttribute("512A098A-AB85-4F9F-B520-8B2E8A33B836"), _
Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.AutoDual), _
Global.System.ComponentModel.Description("Provides data for the ItemCheck event of the CheckedListBox and ListView controls.")> _
Public Class ItemCheckEventArgs
  Inherits EventArgs

  Private m_CurrentValue As CheckState = CheckState.Unchecked
  ''' <summary>
  ''' -1 means no item; Index must hold a valid item position before PostProcess, or Items(-1)
  ''' throws ArgumentOutOfRangeException.
  ''' </summary>
  Private m_Index As Int32 = -1
  Private m_NewValue As CheckState = CheckState.Unchecked

  Public Property CurrentValue() As CheckState
    <Global.System.ComponentModel.Description("Gets a value indicating the current state of the item's check box.")> _
    Get
      Return m_CurrentValue
    End Get
    Set(ByVal Value As CheckState)
      m_CurrentValue = Value
    End Set
  End Property

  Public Property Index() As Integer
    <Global.System.ComponentModel.Description("Gets the zero-based index of the item to change.")> _
    Get
      Return m_Index
    End Get
    Set(ByVal Value As Integer)
      m_Index = Value
    End Set
  End Property

  Public Property NewValue() As CheckState
    <Global.System.ComponentModel.Description("Gets or sets a value indicating whether to set the check box for the item to be checked, unchecked, or indeterminate.")> _
    Get
      Return m_NewValue
    End Get
    Set(ByVal Value As CheckState)
      m_NewValue = Value
    End Set
  End Property

  Public Overrides Function PreProcess() As Boolean
    DirectCast(Me.Sender, ListView).ItemCheckEventArgs = Me
  End Function

  Public Overrides Function PostProcess() As Boolean
    With DirectCast(Me.Sender, ListView)
      Dim listControl As ListViewEx = DirectCast(.Detach(), ListViewEx)
      ' The handler is unhooked around the write because setting Checked raises ItemCheck again,
      ' which would queue a fresh event for the very change being applied.
      RemoveHandler listControl.ItemCheck, AddressOf .OnItemCheck
      ' CheckState converts to Boolean by value: Unchecked (0) gives False, while Checked (1) and
      ' Indeterminate (2) both give True.
      listControl.Items(m_Index).Checked = m_NewValue
      AddHandler listControl.ItemCheck, AddressOf .OnItemCheck
    End With
    Return True
  End Function

End Class
