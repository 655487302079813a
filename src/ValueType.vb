' Empty class, hidden from COM, declaring no members.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class ValueType


End Class
