' Native Windows Forms vertical scroll bar that keeps whatever object Attach receives and returns
' it from Detach.
Imports Forms = System.Windows.Forms
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class VScrollBarEx : Inherits Forms.VScrollBar : Implements Global.IConnect  

  Private m_Object As Object
  
  Public Function Attach(value As Object) As Object Implements Global.IConnect.Attach
	m_Object = value
  End Function

  Public Function Detach() As Object Implements Global.IConnect.Detach
    Return m_Object
  End Function

End Class
