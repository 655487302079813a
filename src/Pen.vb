' Holds a System.Drawing.Pen behind a wrapper. It is built either from an existing pen, or from a
' wrapper Color unwrapped through its Detach plus a width that defaults to 1.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTPen = System.Drawing.Pen

<ClassInterface(ClassInterfaceType.AutoDual),
Description("Defines an object used to draw lines and curves."),
Guid("1B97AB81-8A5B-4a33-977E-B1678583F252"),
ProgIdAttribute("")> _
Public Class Pen

	Private m_Pen As RTPen

	Sub New(ByVal color As Color, Optional ByVal width As Single = 1)
		Attach(New RTPen(color.Detach(), width))
	End Sub

	Sub New(ByVal pen As RTPen)
		Attach(pen)
	End Sub

	<ComVisible(False)> _
	Function Attach(ByVal Pen As Object) As Object
		' Throws InvalidCastException for anything that is not a platform Pen.
		m_Pen = DirectCast(Pen, Global.System.Drawing.Pen)
		Return Nothing
	End Function

	<ComVisible(False)> _
	Function Detach() As RTPen
		Return m_Pen
	End Function

	<Description("Releases all resources used by this Pen object.")> _
	Sub Dispose()
		' After this call the held pen is disposed and must not be used again.
		m_Pen.Dispose()
	End Sub

End Class
