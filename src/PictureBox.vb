' Wraps a Windows picture box for the Control base. The base is constructed with Nothing; Attach
' then hands it a PictureBoxEx, stores that control and gives it a reference back to this wrapper.
' Properties read and write the inner control, converting between wrapper and platform types, and
' each setter calls OnExit after the write.
Option Explicit On
Option Strict On

Imports System
Imports System.Drawing.Graphics
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTGraphics = System.Drawing.Graphics
Imports RTPictureBox = System.Windows.Forms.PictureBox

<ClassInterface(ClassInterfaceType.AutoDual),
Guid("01FC5C4C-D700-44c4-A516-6BAB8690558A"),
Description("Represents a Windows picture box control for displaying an image."),
ProgIdAttribute("")>
Public Class PictureBox
	Inherits Control

	Private m_PictureBox As PictureBoxEx

	Sub New()
		MyBase.New(Nothing)
		Attach(New PictureBoxEx)
	End Sub

	<ComVisible(False)> _
	Overloads Function Attach(ByVal PictureBox As Object) As Object
		' The base is attached before the cast, so an argument that is not a PictureBoxEx is still
		' passed to the base class before InvalidCastException is thrown.
		MyBase.Attach(PictureBox)
		m_PictureBox = DirectCast(PictureBox, PictureBoxEx)
		m_PictureBox.Attach(Me)
		Return Nothing
	End Function

	<ComVisible(False)> _
	Overloads Function Detach() As Object
		Return m_PictureBox
	End Function

	<Description("Indicates the border style for the control.")> _
	Overloads Property BorderStyle() As BorderStyle
		Get
			Return CType(m_PictureBox.BorderStyle, BorderStyle)
		End Get
		Set(ByVal NewValue As BorderStyle)
			' Casts by numeric value, so the wrapper and platform BorderStyle enums must keep
			' matching members.
			m_PictureBox.BorderStyle = CType(NewValue, Global.System.Windows.Forms.BorderStyle)
			OnExit(Nothing)
		End Set
	End Property

	<Description("Gets or sets the image that the PictureBox displays.")> _
	Overloads Property Image() As Image
		Get
			Return ParseImage(m_PictureBox.Image)
		End Get
		Set(ByVal NewValue As Image)
			m_PictureBox.Image = DirectCast(NewValue.Detach(), Global.System.Drawing.Image)
			OnExit(Nothing)
		End Set
	End Property

	<Description("Indicates how the image is displayed.")> _
	Overloads Property SizeMode() As PictureBoxSizeMode
		Get
			Return m_PictureBox.SizeMode
		End Get
		Set(ByVal NewValue As PictureBoxSizeMode)
			m_PictureBox.SizeMode = NewValue
			OnExit(Nothing)
		End Set
	End Property

End Class

<ComVisible(False)> _
Public Class PictureBoxEx
    Inherits RTPictureBox
	Implements IConnect
    Private m_Object As Object

	Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
		m_Object = value
		Return Nothing
	End Function

	Public Function Detach() As Object Implements IConnect.Detach
		Return m_Object
	End Function

End Class
