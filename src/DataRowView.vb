' Declares an empty class exposed with an auto-dual class interface and a fixed GUID; it holds no
' row and has no members.
Imports System
Imports System.Data.OleDb
Imports System.ComponentModel

<ComponentModel.Description("Represents a customized view of a DataRow exposed as a fully featured Windows Forms control.") _
, Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.AutoDual) _
, Runtime.InteropServices.ProgId("") _
, Runtime.InteropServices.Guid("73693E06-9D6A-4E33-9CE5-648B7D6AAFB3") _
> _
Public Class DataRowView

End Class
