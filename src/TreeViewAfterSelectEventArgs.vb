' Queued AfterSelect data that, before processing, becomes the sender TreeView's
' AfterSelectEventArgs.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class TreeViewAfterSelectEventArgs : Inherits TreeViewEventArgs

  Public Overrides Function PreProcess() As Boolean
    CType(Sender, TreeView).AfterSelectEventArgs = Me
  End Function

End Class
