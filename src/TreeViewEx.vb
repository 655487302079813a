Imports Forms = System.Windows.Forms
Imports System.Runtime.InteropServices

''' <summary>
''' Native tree view that keeps a back-reference to its Kixforms wrapper. Detach returns that
''' wrapper, not the control.
''' </summary>
<ComVisible(False)>
Public Class TreeViewEx : Inherits Forms.TreeView : Implements Global.IConnect

  Private m_Object As Object

  Public Function Attach(value As Object) As Object Implements Global.IConnect.Attach
    m_Object = value
  End Function

  Public Function Detach() As Object Implements Global.IConnect.Detach
    Return m_Object
  End Function

End Class
