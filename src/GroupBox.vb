' Places a Windows Forms group box behind the COM-visible GroupBox class. GroupBoxEx is the native
' control and keeps a back-reference to its wrapper, while GroupBox keeps the control, so each can
' reach the other through Attach and Detach.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

#Region "GroupBoxEx"

<ComVisibleAttribute(False)> _
Public Class GroupBoxEx
    Inherits Global.System.Windows.Forms.GroupBox
    Implements [Global].IConnect

    Private m_Object As Object = Nothing

    Public Function Attach(ByVal value As Object) As Object Implements [Global].IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements [Global].IConnect.Detach
        Return m_Object
    End Function

End Class

#End Region

#Region "GroupBox"

<DescriptionAttribute("Represents a Windows group box."), _
ProgId(""), _
ClassInterface(ClassInterfaceType.AutoDual), _
Guid("4F84D3C9-400C-4d04-BC7D-4EBDF14A866B")> _
Public Class GroupBox

    Inherits Control

    Private m_GroupBox As GroupBoxEx

    Sub New()
        Attach(New GroupBoxEx)
    End Sub

    <ComVisible(False)> _
    Public Overloads Function Attach(ByVal GroupBox As Object) As Object
        ' Links both ways in one call: the base Control wrapper receives the native control, and
        ' the control's own Attach stores this wrapper.
        MyBase.Attach(GroupBox)
        m_GroupBox = CType(GroupBox, GroupBoxEx)
        m_GroupBox.Attach(Me)
    End Function

    <ComVisible(False)> _
    Public Overloads Function Detach() As Object
        Return m_GroupBox
    End Function

End Class

#End Region
