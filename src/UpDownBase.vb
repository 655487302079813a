' Wraps a Windows Forms up-down control, forwarding BorderStyle and ReadOnly to it and calling
' System.OnExit(Nothing) after each write, as UserControl's setters do.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
<Guid("508D4CEE-58D5-4da0-8AFC-18E11946D598")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Implements the basic functionality required by an up-down control.")> _
Public Class UpDownBase : Inherits ContainerControl
  Private m_UpDownBase As Windows.Forms.UpDownBase

  ''' <summary>
  ''' Leaves m_UpDownBase Nothing; Attach must be called before any property is used.
  ''' </summary>
  Sub New()
  End Sub

  Sub New(UpDownBase As Windows.Forms.UpDownBase)
     m_UpDownBase = UpDownBase
     MyBase.Attach(m_UpDownBase)
  End Sub

  <ComVisible(False)>
  Public Function Attach(UpDownBase As Windows.Forms.UpDownBase) As Object
     m_UpDownBase = UpDownBase
     MyBase.Attach(m_UpDownBase)
  End Function

  ''' <summary>
  ''' Uses the Windows Forms BorderStyle directly, not the project enum, so no number conversion
  ''' happens here.
  ''' </summary>
  Public Property BorderStyle As Windows.Forms.BorderStyle
      <Description("Gets or sets the border style for the up-down control.")>
      Get
        Return m_UpDownBase.BorderStyle
      End Get
      Set(value As Windows.Forms.BorderStyle)
        m_UpDownBase.BorderStyle = value
        System.OnExit(Nothing)
      End Set
  End Property

  Public Property [ReadOnly] As Boolean
      <Description("Gets or sets a value indicating whether the text may be changed by the use of the up or down buttons only.")>
      Get
        Return m_UpDownBase.ReadOnly
      End Get
      Set(value As Boolean)
        m_UpDownBase.ReadOnly = value
        System.OnExit(Nothing)
      End Set
  End Property

End Class
