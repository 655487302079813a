' Wraps the platform print dialog for the CommonDialog base. The constructor creates one, Attach
' casts and stores it and passes the same instance to the base, and Detach returns it typed as the
' platform dialog.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTPrintDialog = System.Windows.Forms.PrintDialog

<Guid("57F089E0-B6C7-45FC-8E63-A0685847047A"),
ClassInterface(ClassInterfaceType.AutoDual),
Description("Allows users to select a printer and choose which portions of the document to print."),
ComVisibleAttribute(False),
ProgIdAttribute("")> Public Class PrintDialog
	Inherits CommonDialog

	Private m_PrintDialog As RTPrintDialog

	Sub New()
		Attach(New RTPrintDialog())
	End Sub

	<ComVisibleAttribute(False)> Function Attach(ByVal PrintDialog As Object) As Object
		' Anything but a platform PrintDialog throws InvalidCastException before the base class is
		' reached.
		m_PrintDialog = DirectCast(PrintDialog, RTPrintDialog)
		MyBase.Attach(m_PrintDialog)
		Return Nothing
	End Function

	<ComVisibleAttribute(False)> Function Detach() As RTPrintDialog
		Return m_PrintDialog
	End Function

	<Description("Gets or sets the selected font.")> _
	Public Property Document() As Font
		Get
			Return Nothing
		End Get
		Set(ByVal NewValue As Font)
		End Set
	End Property

End Class
