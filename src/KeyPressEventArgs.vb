''' <summary>
''' Holds the character of a KeyPress event; PreProcess stores this instance on the sending
''' Control's KeyPressEventArgs for later use.
''' </summary>
<Global.System.Runtime.InteropServices.GuidAttribute("DA49D337-E3E1-4848-B015-4787FB87FF99"), _
Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.AutoDual), _
Global.System.Runtime.InteropServices.ProgId(""), _
Global.System.ComponentModel.Description("Provides data for the KeyPress event.")> _
Public Class KeyPressEventArgs
  Inherits EventArgs
  Friend m_KeyChar As Char = ""

  Public Sub New()
    MyBase.New()
  End Sub

#Region " Begin Properties "

  Public Property KeyChar() As String
    <Global.System.ComponentModel.Description("Gets the character corresponding to the key pressed.")> _
    Get
      Return m_KeyChar
    End Get
    Set(ByVal Value As String)
      ' The string is converted to Char on assignment and only its first character is kept:
      ' setting "ab" stores "a".
      m_KeyChar = Value
    End Set
  End Property

#End Region

  Public Overrides Function PreProcess() As Boolean
    DirectCast(Me.Sender, Control).KeyPressEventArgs = Me
  End Function

End Class
