' LinkClickedEventArgs carries the text of a clicked link. During PreProcess it stores itself on
' the RichTextBox that sent it, where that control can read it.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("495E7271-E1F9-46fa-B4DE-52B911504A4A"), Description("Provides data for the LinkClicked event.")> Public Class LinkClickedEventArgs
  Inherits EventArgs

  Private m_LinkText As String = ""
  Public Property LinkText() As String
    <Description("Gets the text of the link being clicked.")> Get
      Return m_LinkText
    End Get
    Set(ByVal Value As String)
      m_LinkText = Value
    End Set
  End Property

  ''' <summary>
  ''' Sender must be a RichTextBox wrapper, or the CType conversion throws. Every call returns
  ''' False.
  ''' </summary>
  Public Overloads Overrides Function PreProcess() As Boolean
    CType(Sender, RichTextBox).LinkClickedEventArgs = Me
    Return False
  End Function
End Class
