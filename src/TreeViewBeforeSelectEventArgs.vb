' Queued BeforeSelect data: PreProcess publishes it on the sender TreeView; PostProcess, unless
' Cancel is set, selects Node through the wrapper while OnBeforeSelect is unhooked, so the
' selection is not intercepted again.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class TreeViewBeforeSelectEventArgs : Inherits TreeViewCancelEventArgs

  Public Overrides Function PreProcess() As Boolean
    CType(Sender, TreeView).BeforeSelectEventArgs = Me
  End Function

  Public Overrides Function PostProcess() As Boolean

    With CType(Sender, TreeView)
      If Cancel Then
        Return True
      End If
      Dim nativeTreeView As TreeViewEx = .Detach()
      RemoveHandler nativeTreeView.BeforeSelect, AddressOf .OnBeforeSelect
      .SelectedNode = Node
      AddHandler nativeTreeView.BeforeSelect, AddressOf .OnBeforeSelect
    End With

    Return True
    
  End Function

End Class
