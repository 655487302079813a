' Exposes the framework Math constants and functions to COM callers as instance members. Each one
' forwards its arguments unchanged to Global.System.Math, so domains, NaN and infinity behave
' exactly as in the framework. Random is the only member that does not forward to System.Math; it
' calls NextDouble on System.Random instead.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Members are instance members, not Shared, so a COM caller must create an object to reach them.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Guid("3BCE1105-E424-496e-8331-A8AC7EBD147D"), Description("Provides constants and static methods for trigonometric, logarithmic, and other common mathematical functions.")> _
Public Class Math

  <Description("Represents the natural logarithmic base, specified by the constant, e.")> Public ReadOnly Property E() As Double
    Get
      Return Global.System.Math.E
    End Get
  End Property

  <Description("Represents the ratio of the circumference of a circle to its diameter, specified by the constant, p.")> Public ReadOnly Property PI() As Double
    Get
      Return Global.System.Math.PI
    End Get
  End Property

  ''' <summary>
  ''' Input outside -1 to 1 returns NaN rather than throwing; the result is in radians, from 0 to
  ''' pi.
  ''' </summary>
  <Description("Returns the angle whose cosine is the specified number.")> Public Function Acos(ByVal d As Double) As Double
    Return Global.System.Math.Acos(d)
  End Function

  <Description("Returns the angle whose sine is the specified number.")> Public Function Asin(ByVal d As Double) As Double
    Return Global.System.Math.Asin(d)
  End Function

  <Description("Returns the angle whose tangent is the specified number.")> Public Function Atan(ByVal d As Double) As Double
    Return Global.System.Math.Atan(d)
  End Function

  ''' <summary>
  ''' Takes y before x, as System.Math does, and uses both signs to pick the quadrant: Atan2(1, -1)
  ''' is 3π/4.
  ''' </summary>
  <Description("Returns the angle whose tangent is the quotient of two specified numbers.")> Public Function Atan2(ByVal y As Double, ByVal x As Double) As Double
    Return Global.System.Math.Atan2(y, x)
  End Function

  <Description("Returns the smallest whole number greater than or equal to the specified number.")> Public Function Ceiling(ByVal d As Double) As Double
    Return Global.System.Math.Ceiling(d)
  End Function

  ''' <summary>
  ''' Like every trigonometric member here, the angle is in radians.
  ''' </summary>
  <Description("Returns the cosine of the specified angle.")> Public Function Cos(ByVal a As Double) As Double
    Return Global.System.Math.Cos(a)
  End Function

  <Description("Returns the hyperbolic cosine of the specified angle.")> Public Function Cosh(ByVal a As Double) As Double
    Return Global.System.Math.Cosh(a)
  End Function

  <Description("Returns e raised to the specified power.")> Public Function Exp(ByVal d As Double) As Double
    Return Global.System.Math.Exp(d)
  End Function

  <Description("Returns the largest whole number less than or equal to the specified number.")> Public Function Floor(ByVal d As Double) As Double
    Return Global.System.Math.Floor(d)
  End Function

  ''' <summary>
  ''' Natural logarithm (base e): zero gives negative infinity and a negative input gives NaN.
  ''' </summary>
  <Description("Returns the logarithm of a specified number.")> Public Function Log(ByVal d As Double) As Double
    Return Global.System.Math.Log(d)
  End Function

  <Description("Returns the base 10 logarithm of a specified number.")> Public Function Log10(ByVal d As Double) As Double
    Return Global.System.Math.Log10(d)
  End Function

  <Description("Returns a specified number raised to the specified power.")> Public Function Pow(ByVal x As Double, ByVal y As Double) As Double
    Return Global.System.Math.Pow(x, y)
  End Function

  <Description("Returns a pseudorandom number between 0 and 1.")> Public Function Random() As Double
    ' The value comes from NextDouble on System.Random, so the sequence depends on whatever
    ' generator that member holds.
    Return System.Random.NextDouble
  End Function

  <Description("")> Public Function Round(ByVal a As Double) As Double
    ' The single-argument System.Math.Round rounds halves to the even neighbour: 2.5 gives 2 and
    ' 3.5 gives 4.
    Return Global.System.Math.Round(a)
  End Function

  <Description("Returns the sine of the specified angle.")> Public Function Sin(ByVal a As Double) As Double
    Return Global.System.Math.Sin(a)
  End Function

  <Description("Returns the hyperbolic sine of the specified angle.")> Public Function Sinh(ByVal a As Double) As Double
    Return Global.System.Math.Sinh(a)
  End Function

  ''' <summary>
  ''' A negative input returns NaN.
  ''' </summary>
  <Description("Returns the square root of a specified number.")> Public Function Sqrt(ByVal d As Double) As Double
    Return Global.System.Math.Sqrt(d)
  End Function


  <Description("Returns the tangent of the specified angle.")> Public Function Tan(ByVal a As Double) As Double
    Return Global.System.Math.Tan(a)
  End Function

  <Description("Returns the hyperbolic tangent of the specified angle.")> Public Function Tanh(ByVal a As Double) As Double
    Return Global.System.Math.Tanh(a)
  End Function

End Class
