' Queued BeforeExpand data: PreProcess publishes it on the sender TreeView, and PostProcess
' expands the node unless Cancel was set, with the native handler unhooked so the expansion is not
' cancelled and queued again.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class TreeViewBeforeExpandEventArgs : Inherits TreeViewCancelEventArgs

  Public Overrides Function PreProcess() As Boolean
    CType(Sender, TreeView).BeforeExpandEventArgs = Me
  End Function

  Public Overrides Function PostProcess() As Boolean

    With CType(Sender, TreeView)
      If Cancel Then
        Return True
      End If
      Dim nativeTreeView As TreeViewEx = .Detach()
      RemoveHandler nativeTreeView.BeforeExpand, AddressOf .OnBeforeExpand
      Node.Expand()
      AddHandler nativeTreeView.BeforeExpand, AddressOf .OnBeforeExpand
    End With

    Return True
    
  End Function

End Class
