Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisible(False)> _
Partial Public Class FormClosingEventArgs : Inherits CancelEventArgs

  Private m_Form As Form = Nothing
  Public Property Form() As Form
    Get
      Return m_Form
    End Get
    Set(ByVal Value As Form)
      m_Form = Value
    End Set
  End Property

  ''' <summary>
  ''' Hands this args object to the sending Form. The cast throws if Sender is not a Form. Returns
  ''' the default False.
  ''' </summary>
  Public Overrides Function PreProcess() As Boolean
    CType(Sender, Form).ClosingEventArgs = Me
  End Function

  ''' <summary>
  ''' Runs after the script's Closing code. Unless the script set Cancel, the close that OnClosing
  ''' held back goes through, without queuing the Closing code again.
  ''' </summary>
  Public Overrides Function PostProcess() As Boolean
    If Cancel Then Return True
    Dim code As String = m_Form.Closing
    m_Form.Closing = ""
    m_Form.Close()
    m_Form.Closing = code
    Return True
  End Function

End Class
