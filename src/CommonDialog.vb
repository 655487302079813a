Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Guid("DC9758C0-0815-446D-A72D-074E480C8E8A"), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 ProgID(""), _
 Description("Specifies the base class used for displaying dialog boxes on the screen.")> _
Public Class CommonDialog
    Inherits Component

    Public Sub New()
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal dialog As Global.System.Windows.Forms.CommonDialog) As Object
		' Keeps the dialog for ShowDialog and Detach to use; a later Attach replaces it.
		m_CommonDialog = dialog
		MyBase.Attach(m_CommonDialog)
    End Function

    <ComVisible(False)> _
    Public Function Detach() as Object
    	' Returns the stored dialog without clearing the field, so it stays attached and
    	' ShowDialog still runs it.
    	return m_CommonDialog
    End Function

	<Description("Runs a common dialog box.")> _
	Public Function ShowDialog() as DialogResult
    	' A dialog must be attached before this is called; the constructor attaches none.
    	return m_CommonDialog.ShowDialog()
    End Function

    ''' <summary>
    ''' Stays Nothing until Attach sets it.
    ''' </summary>
    Private m_CommonDialog as Global.System.Windows.Forms.CommonDialog = Nothing

End Class
