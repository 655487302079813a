' Tree event data for the After events: the action that caused the event and the node involved,
' with no Cancel flag. OnAfterSelect fills both through the public setters before queuing a
' TreeViewAfterSelectEventArgs.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
<Guid("F183595C-7BDB-4f32-B388-10400A6B8C21")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Provides data for the AfterCheck, AfterCollapse, AfterExpand, or AfterSelect events of a TreeView control.")> _
Public Class TreeViewEventArgs : Inherits EventArgs

  ''' <summary>
  ''' Unknown stays until a handler copies in the real action.
  ''' </summary>
  Private m_Action As Windows.Forms.TreeViewAction = Windows.Forms.TreeViewAction.Unknown
  ''' <summary>
  ''' Nothing until a handler assigns the node wrapper, so reads before that return Nothing.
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
