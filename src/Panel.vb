' Wraps a Windows panel for the ScrollableControl base. The constructor builds a PanelEx, gives it
' a reference back to this wrapper, and attaches it. After that, Detach on the wrapper returns the
' inner panel, and Detach on the inner panel returns the wrapper.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTPanel = System.Windows.Forms.Panel

<ProgIdAttribute(""), ClassInterface(ClassInterfaceType.AutoDual), Description("Represents a Windows Panel control."), Guid("B50DF648-6375-4017-BC1C-1036297F98FA")> _
Public Class Panel
	Inherits ScrollableControl

	Private m_Panel As RTPanel

	Sub New()
		Dim objConnect As New PanelEx()
		objConnect.Attach(Me)
		Attach(objConnect)
	End Sub

	<ComVisible(False)> _
	Overloads Function Attach(ByVal panel As RTPanel) As Object
		m_Panel = panel
		MyBase.Attach(panel)
		Return Nothing
	End Function

	<ComVisible(False)> _
	Overridable Overloads Function Detach() As Object
		Return m_Panel
	End Function

	<Description("Indicates the border style for the control.")> _
	Property BorderStyle() As BorderStyle
		Get
			' Converts between the wrapper's BorderStyle and the platform enum by numeric value,
			' so the two enums must keep matching members.
			Return CType(m_Panel.BorderStyle, BorderStyle)
		End Get
		Set(ByVal NewValue As BorderStyle)
			m_Panel.BorderStyle = CType(NewValue, Global.System.Windows.Forms.BorderStyle)
		End Set
	End Property

End Class

<ComVisible(False)> _
Public Class PanelEx
	Inherits RTPanel
	Implements IConnect
	Private m_Object As Object = Nothing

	Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
		m_Object = value
		Return Nothing
	End Function

	Public Function Detach() As Object Implements IConnect.Detach
		Return m_Object
	End Function

End Class
