' Wraps the System.Drawing.Point structure, defaulting to the origin. Because the platform Point
' is a value type, the field holds its own copy. X and Y edit that copy in place, while Detach
' returns a separate copy that later edits do not follow.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTPoint = System.Drawing.Point

<Guid("4C8CF559-ACFC-4fc2-B186-B1B80450AEBF"),
ClassInterface(ClassInterfaceType.AutoDual),
Description("Represents an ordered pair of integer x- and y-coordinates that defines a point in a two-dimensional plane."),
ProgIdAttribute("")> _
Public Class Point

	Private m_Point As RTPoint

	Sub New(Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
		Attach(New RTPoint(x, y))
	End Sub

	Sub New(ByVal point As RTPoint)
		Attach(point)
	End Sub

	<ComVisible(False)> _
	Function Attach(ByVal obj As Object) As Object
		' Nothing yields a default point at (0, 0), and any argument that is not a Point throws
		' InvalidCastException while unboxing.
		m_Point = If(obj Is Nothing, New RTPoint, DirectCast(obj, Global.System.Drawing.Point))
		Return Nothing
	End Function

	<ComVisible(False)> _
	Function Detach() As RTPoint
		Return m_Point
	End Function

	<Description("Gets or sets the x-coordinate of this Point.")> _
	Property X() As Integer
		Get
			Return m_Point.X
		End Get
		Set(ByVal value As Integer)
			m_Point.X = value
		End Set
	End Property

	<Description("Gets or sets the y-coordinate of this Point.")> _
	Property Y() As Integer
		Get
			Return m_Point.Y
		End Get
		Set(ByVal value As Integer)
			m_Point.Y = value
		End Set
	End Property

End Class
