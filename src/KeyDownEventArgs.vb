''' <summary>
''' KeyDown form of KeyEventArgs; PreProcess stores this instance on the sending Control's
''' KeyDownEventArgs.
''' </summary>
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Public Class KeyDownEventArgs
  Inherits KeyEventArgs


  Public Sub New()
    MyBase.New()
  End Sub

  Public Overrides Function PreProcess() As Boolean
    DirectCast(Me.Sender, Control).KeyDownEventArgs = Me
  End Function

End Class
