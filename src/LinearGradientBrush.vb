' LinearGradientBrush wraps a System.Drawing.Drawing2D.LinearGradientBrush for the shared Brush
' base. The constructor either adopts an existing brush or builds one from a Rectangle, two Colors
' and an angle, unwrapping each wrapper argument with Detach. Attach stores the brush and passes
' it on to the base.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), ComVisible(False), Description("Encapsulates a Brush object with a linear gradient.")> Public Class LinearGradientBrush
  Inherits Brush
  '//System.Drawing.Drawing2D.LinearGradientBrush(Rectangle, Color, Color, Single)
  Public Sub New(Optional ByVal p1 As Object = Nothing, Optional ByVal p2 As Object = Nothing, Optional ByVal p3 As Object = Nothing, Optional ByVal p4 As Object = Nothing)
    '//Not handling (PointF, PointF, Color, Color)
    '//Not handling (Point, Point, Color, Color)
    If p1 Is Nothing Then Exit Sub
    ' Any p1 that is not already a gradient brush is treated as the (Rectangle, Color, Color,
    ' angle) set. p4 goes through CSng, so 45 and "45" both give an angle of 45.0.
    If p1.GetType Is GetType(Global.System.Drawing.Drawing2D.LinearGradientBrush) Then
      Attach(p1)
      Exit Sub
    End If
    Attach(New Global.System.Drawing.Drawing2D.LinearGradientBrush(CType(p1, Rectangle).Detach, CType(p2, Color).Detach, CType(p3, Color).Detach, CSng(p4)))
  End Sub
  Private m_LinearGradientBrush As Global.System.Drawing.Drawing2D.LinearGradientBrush
  <ComVisible(False)> Public Function Attach(ByVal LinearGradientBrush As Object)
    m_LinearGradientBrush = LinearGradientBrush
    MyBase.Attach(LinearGradientBrush)
  End Function
  <ComVisible(False)> Public Function Detach() As Global.System.Drawing.Drawing2D.LinearGradientBrush
    Return m_LinearGradientBrush
  End Function
End Class
