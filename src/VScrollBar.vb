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
  ''' Leaves the native control unset until Attach is called.
  ''' </summary>
  Sub New()
  End Sub

  Sub New(VScrollBar As VScrollBarEx)
    m_VScrollBar = VScrollBar
    m_VScrollBar.Attach(Me)
    MyBase.Attach(m_VScrollBar)
  End Sub

  ''' <summary>
  ''' Unlike the constructor, this does not give the native control a back-reference to this
  ''' wrapper.
  ''' </summary>
  <ComVisible(False)>
  Public Function Attach(VScrollBar As VScrollBarEx) As Object
    m_VScrollBar = VScrollBar
    MyBase.Attach(m_VScrollBar)
  End Function


End Class
