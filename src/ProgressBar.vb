' Wraps a progress bar. The inner control is a ProgressBarEx, a plain control that hosts a
' platform ProgressBar docked to fill it. The wrapper attaches the host to its Control base with a
' back-reference, and Maximum, Minimum and Value pass through the host to the hosted bar. Because
' the bar covers the host, the host raises the bar's mouse events again as its own.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTControl = System.Windows.Forms.Control
Imports RTProgressBar = System.Windows.Forms.ProgressBar


<Guid("835BB21C-8CCC-4070-A541-9900CF5D72B3"),
ClassInterface(ClassInterfaceType.AutoDual),
Description("Represents a Windows progress bar control."),
ProgIdAttribute("")> Public Class ProgressBar
	Inherits Control

	Private WithEvents m_ProgressBar As ProgressBarEx

	Sub New()
		MyBase.New(Nothing)
		Attach(New ProgressBarEx())
	End Sub

	<ComVisible(False)> _
	Overloads Function Attach(ByVal ProgressBarEx As Object) As Object
		m_ProgressBar = DirectCast(ProgressBarEx, ProgressBarEx)
		' The host gets its back-reference before the base class receives it, in the same order
		' NumericUpDown uses.
		m_ProgressBar.Attach(Me)
		MyBase.Attach(m_ProgressBar)
		Return Nothing
	End Function

	<ComVisible(False)> _
	Overloads Function Detach() As Object
		Return m_ProgressBar
	End Function

	<Description("Gets or sets the maximum value of the range of the control.")> _
	Public Property Maximum As Integer
		Get
			Return m_ProgressBar.Maximum
		End Get
		Set(value As Integer)
			m_ProgressBar.Maximum = value
		End Set
	End Property

	<Description("Gets or sets the minimum value of the range of the control.")> _
	Public Property Minimum As Integer
		Get
			Return m_ProgressBar.Minimum
		End Get
		Set(value As Integer)
			m_ProgressBar.Minimum = value
		End Set
	End Property

	''' <summary>
	''' The hosted platform bar throws ArgumentOutOfRangeException for a value outside Minimum to
	''' Maximum.
	''' </summary>
	<Description("Gets or sets the current position of the progress bar.")> _
	Public Property Value As Integer
		Get
			Return m_ProgressBar.Value
		End Get
		Set(value As Integer)
			m_ProgressBar.Value = value
		End Set
	End Property

End Class

''' <summary>
''' Inherits a plain control rather than ProgressBar, so the platform bar lives as a child and each
''' member is forwarded to it.
''' </summary>
<ComVisible(False)> _
Public Class ProgressBarEx
	Inherits RTControl
	Implements IConnect
	Private WithEvents m_ProgressBar As RTProgressBar
	Private m_Object As Object

	Sub New()
		m_ProgressBar = New RTProgressBar
		m_ProgressBar.Dock = Global.System.Windows.Forms.DockStyle.Fill
		' The host takes the child's default size before the child is added. From then on Dock
		' Fill keeps the child matched to the host, so for example a host later set to 300 by 20
		' stretches the bar to 300 by 20.
		MyBase.Width = m_ProgressBar.Width
		MyBase.Height = m_ProgressBar.Height
		Controls.Add(m_ProgressBar)
		' The bar covers the whole host, so without these handlers mouse activity would reach only
		' the bar; each handler raises the matching event on the host instead.
		AddHandler m_ProgressBar.MouseDown, AddressOf MouseDownEvent
		AddHandler m_ProgressBar.MouseUp, AddressOf MouseUpEvent
		AddHandler m_ProgressBar.MouseMove, AddressOf MouseMoveEvent
		AddHandler m_ProgressBar.MouseEnter, AddressOf MouseEnterEvent
		AddHandler m_ProgressBar.MouseLeave, AddressOf MouseLeaveEvent
		AddHandler m_ProgressBar.MouseHover, AddressOf MouseHoverEvent
	End Sub

	Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
		m_Object = value
		Return Nothing
	End Function

	Public Function Detach() As Object Implements IConnect.Detach
		Return m_Object
	End Function

	''' <summary>
	''' These DefaultValue attributes match the platform bar's own defaults of 0 to 100 with a value
	''' of 0, and they only affect designer serialization.
	''' </summary>
	<Category("Behavior"), Description("The upper bound of the range this ProgressBar is working with."), DefaultValue(100 ) > _
	Public Property Maximum As Integer
		Get
			Return m_ProgressBar.Maximum
		End Get
		Set(value As Integer)
			m_ProgressBar.Maximum = value
		End Set
	End Property

	<Category("Behavior"), Description("The lower bound of the range this ProgressBar is working with."),DefaultValue(0)> _
	Public Property Minimum As Integer
		Get
			Return m_ProgressBar.Minimum
		End Get
		Set(value As Integer)
			m_ProgressBar.Minimum = value
		End Set
	End Property

	<Category("Behavior"), Description("The current position of the progress bar."), DefaultValue(0)> _
	Public Property Value As Integer
		Get
			Return m_ProgressBar.Value
		End Get
		Set(value As Integer)
			m_ProgressBar.Value = value
		End Set
	End Property

	''' <summary>
	''' The bar's event arguments are passed on unchanged, so the positions they carry are the ones
	''' the bar measured.
	''' </summary>
	Public Sub MouseDownEvent(sender As Object, e As Global.System.Windows.Forms.MouseEventArgs)
		OnMouseDown(e)
	End Sub

	Public Sub MouseUpEvent(sender As Object, e As Global.System.Windows.Forms.MouseEventArgs)
		OnMouseUp(e)
	End Sub

	Public Sub MouseMoveEvent(sender As Object, e As Global.System.Windows.Forms.MouseEventArgs)
		OnMouseMove(e)
	End Sub

	Public Sub MouseEnterEvent(sender As Object, e As Global.System.EventArgs)
		OnMouseEnter(e)
	End Sub

	Public Sub MouseLeaveEvent(sender As Object, e As Global.System.EventArgs)
		OnMouseLeave(e)
	End Sub

	Public Sub MouseHoverEvent(sender As Object, e As Global.System.EventArgs)
		OnMouseHover(e)
	End Sub

End Class
