Imports System.ComponentModel
Imports System.Runtime.InteropServices
<Guid("C806ECA7-83F9-40e7-A515-E9FA1884E937")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Represents a standard Windows vertical scroll bar.")> _
Public Class VScrollBar : Inherits ScrollBar

  Private WithEvents m_VScrollBar As VScrollBarEx

  Private m_ValueChanged As String = ""

  ''' <summary>
  ''' Creates a new VScrollBarEx control and binds it through Attach, so both constructors end up in
  ''' the same state.
  ''' </summary>
  Sub New()
    Attach(New VScrollBarEx)
  End Sub

  Sub New(VScrollBar As VScrollBarEx)
    Attach(VScrollBar)
  End Sub

  <ComVisible(False)>
  Public Function Attach(VScrollBar As VScrollBarEx) As Object
    m_VScrollBar = VScrollBar
    ' Binds both ways: the control gets a reference back to this wrapper, then the base ScrollBar
    ' receives the same control.
    m_VScrollBar.Attach(Me)
    MyBase.Attach(m_VScrollBar)
  End Function


End Class
