Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Carries the Graphics object and clip rectangle for a Paint event through read-write properties,
''' exposed to COM with an auto-dual class interface; PreProcess hands this instance to the sending
''' control before dispatch.
''' </summary>
<Guid("9FC1F367-EF16-4b9f-B02E-96E6A77583D1"),
ClassInterface(ClassInterfaceType.AutoDual),
Description("Provides data for the Paint event."),
ProgIdAttribute("")> _
Public Class PaintEventArgs
	Inherits EventArgs

	Private m_Graphics As Graphics = Nothing
	Private m_ClipRectangle As Rectangle = Nothing

	<Description("Gets the Graphics object used to paint")> _
	Public Property Graphics() As Graphics
		Get
			Return m_Graphics
		End Get
		Set(ByVal value As Graphics)
			m_Graphics = value
		End Set
	End Property

	<Description("Gets the rectangle in which to paint.")> _
	Public Property ClipRectangle() As Rectangle
		Get
			Return m_ClipRectangle
		End Get
		Set(ByVal value As Rectangle)
			m_ClipRectangle = value
		End Set
	End Property

	''' <summary>
	''' Stores these arguments on the sender before dispatch. Sender must be a Kixforms Control or
	''' DirectCast throws InvalidCastException.
	''' </summary>
	Public Overrides Function PreProcess() As Boolean
		' No return value is assigned, so PreProcess returns False, the Boolean default; the
		' control receives a reference to this instance.
		DirectCast(Sender, Control).PaintEventArgs = Me
	End Function

End Class
