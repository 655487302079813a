' Wraps a framework solid brush for COM clients. It keeps one reference here for Detach and passes
' the same brush to the base Brush, so the base members act on it.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), _
ProgId(""), _
Description("Defines a brush of a single color. Brushes are used to fill graphics " + _
        "shapes, such as rectangles, ellipses, pies, polygons, and paths."), _
Guid("AC61127F-5789-441e-87C8-CB1AAC127389")> _
Public Class SolidBrush
    Inherits Brush

#Region " class data "
    Private m_SolidBrush As Global.System.Drawing.SolidBrush
#End Region

    Sub New(Optional ByVal clr As Color = Nothing)
        ' With no color the brush is left unattached, so this field and the base class both stay
        ' empty until Attach is called.
        If clr Is Nothing Then Exit Sub
        Me.Attach(New Global.System.Drawing.SolidBrush(clr.Detach))
    End Sub

    Sub New(ByVal brush As Global.System.Drawing.SolidBrush)
        MyClass.Attach(brush)
    End Sub

    <ComVisible(False)> _
    Overloads Function Attach(ByVal SolidBrush As Object)
        m_SolidBrush = SolidBrush
        MyBase.Attach(SolidBrush)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object
        Return m_SolidBrush
    End Function

End Class
