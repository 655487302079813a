' Declares an empty class, hidden from COM, whose constructor and Dispose do nothing.
Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgIdAttribute(""),
ClassInterface(ClassInterfaceType.AutoDual),
Description("Provides data for a cancelable event."),
ComVisible(False)>
Public Class Object2

	Sub New()
	End Sub

	Sub Dispose()
	End Sub

End Class
