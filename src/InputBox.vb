''' <summary>
''' Shows the Visual Basic runtime's input dialog to script callers and returns what the user typed;
''' the class keeps no state between calls.
''' </summary>
<Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.AutoDual), _
Global.System.Runtime.InteropServices.ProgId(""), _
Global.System.Runtime.InteropServices.GuidAttribute("B81EF895-179F-4eae-B6CF-7CEF2D834BF3"), _
Global.System.ComponentModel.Description("Displays a prompt in a dialog box, waits for the user to input text or click a button, and then returns a string containing the contents of the text box.")> _
Public Class InputBox
    Public Sub New()

    End Sub

  <Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
  Public Function Attach(ByVal InputBox As Object)

  End Function

  <Global.System.ComponentModel.Description("Displays an input box.")> _
  Public Function Show( _
    ByVal prompt As String, _
    Optional ByVal title As String = "", _
    Optional ByVal [default] As String = Nothing, _
    Optional ByVal xpos As Integer = -1, _
    Optional ByVal ypos As Integer = -1) As String

    ' Passes every argument straight to Microsoft.VisualBasic.InputBox, which returns an empty
    ' string when the user cancels; -1 for both positions matches that function's own default, so
    ' omitted coordinates let it place the dialog.
    Return Microsoft.VisualBasic.InputBox(prompt, title, [default], xpos, ypos)

  End Function

End Class
