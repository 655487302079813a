' Derives from the WinForms ListView and adds one stored object reference: Attach saves it and
' Detach returns it, which lets the ListView wrapper register itself with the control.
Option Strict On
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports WindowsForms = System.Windows.Forms

<ComVisible(False)> Public Class ListViewEx
    Inherits WindowsForms.ListView
    Implements IConnect

    Private m_Object As Object

    Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
        m_Object = value
    End Function

    Function Detach() As Object Implements IConnect.Detach
        Return m_Object
    End Function

End Class
