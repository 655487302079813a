' Tree event data for the Before events, adding the tree action and node to the Cancel flag
' inherited from the base class. TreeView's handlers fill both properties from the native event
' before queuing, and the subclasses' PostProcess reads Cancel and Node.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
<Guid("FA1FC7C1-7514-433e-982C-79B03A1344E0")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Provides data for the BeforeCheck, BeforeCollapse, BeforeExpand, or BeforeSelect events of a TreeView control.")> _
Public Class TreeViewCancelEventArgs : Inherits CancelEventArgs

  ''' <summary>
  ''' Unknown stays until a handler copies in the real action.
  ''' </summary>
  Private m_Action As Windows.Forms.TreeViewAction = Windows.Forms.TreeViewAction.Unknown
  ''' <summary>
  ''' Nothing until a handler assigns the wrapped node; PostProcess in the subclasses calls members
  ''' on it, so it must be set by then.
  ''' </summary>
  Private m_Node As TreeNode = Nothing


  Public Property Action As Windows.Forms.TreeViewAction
    <Description("Gets the type of TreeViewAction that raised the event.")>
    Get
      Return m_Action
    End Get
    Set(ByVal value As Windows.Forms.TreeViewAction)
      m_Action = value
    End Set
  End Property

  Public Property Node As TreeNode
    <Description("Gets the tree node to be checked, expanded, collapsed, or selected.")>
    Get
      Return m_Node
    End Get
    Set(ByVal value As TreeNode)
      m_Node = value
    End Set
  End Property

End Class
