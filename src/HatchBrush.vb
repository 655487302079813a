' Wraps a System.Drawing.Drawing2D.HatchBrush so scripts can fill with a hatch pattern, keeping it
' in a typed field and also in the Brush base class.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), _
Guid("52F0A70C-E2DC-49BB-AB9F-7C97F343F2BA"), _
DescriptionAttribute("Defines a rectangular brush with a hatch style, a foreground color, and a background color."), _
ProgId("")> _
Public Class HatchBrush : Inherits Brush

  Private m_HatchBrush As Global.System.Drawing.Drawing2D.HatchBrush

  ''' <summary>
  ''' When backColor is omitted, the native two-argument constructor is used, which gives a black
  ''' background; otherwise both wrapped colors are unwrapped with Detach.
  ''' </summary>
  Sub New(ByVal hatchStyle As HatchStyle, ByVal foreColor As Color, Optional ByVal backColor As Color = Nothing)
    If backColor IsNot Nothing Then
      Attach(New Global.System.Drawing.Drawing2D.HatchBrush(hatchStyle, foreColor.Detach, backColor.Detach))
    Else
      Attach(New Global.System.Drawing.Drawing2D.HatchBrush(hatchStyle, foreColor.Detach))
    End If
  End Sub

  Sub New(ByVal brush As Global.System.Drawing.Drawing2D.HatchBrush)
    Attach(brush)
  End Sub

  <ComVisible(False)>
  Public Overloads Function Attach(ByVal HatchBrush As Global.System.Drawing.Drawing2D.HatchBrush) As Object
    m_HatchBrush = HatchBrush
    MyBase.Attach(HatchBrush)
  End Function

  <ComVisible(False)>
  Public Overloads Function Detach() As Global.System.Drawing.Drawing2D.HatchBrush
    Return m_HatchBrush
  End Function

End Class
