' Exposes a display's bounds and working area to scripts as Rectangle wrappers, defaulting to the
' primary display. Each read builds a new Rectangle from a copy, so editing it never moves or
' resizes the display.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Description("Represents a display device or multiple display devices on a single system."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    Guid("F6C7E345-D3FD-4176-AC99-F8A97E65F84C")> _
Public Class Screen

    Private m_Screen As Global.System.Windows.Forms.Screen

    Public Sub New()
        MyBase.New()
        Me.m_Screen = Global.System.Windows.Forms.Screen.PrimaryScreen
    End Sub

    Public Sub New(ByVal screen As Object)
        MyBase.New()
        ' The Object argument is converted to System.Windows.Forms.Screen on assignment and throws
        ' for any other type.
        Me.m_Screen = screen
    End Sub

    <Description("Gets the bounds of the display.")> _
    Public ReadOnly Property Bounds() As Rectangle
        Get
            Return New Rectangle(Me.m_Screen.Bounds)
        End Get
    End Property

    <Description("Gets the primary display.")> _
    Public ReadOnly Property PrimaryScreen() As Screen
        Get
            ' Ignores this instance and returns a new wrapper for the current primary display.
            Return New Screen(Global.System.Windows.Forms.Screen.PrimaryScreen)
        End Get
    End Property

    <Description("Gets the working area of the display. The working area is the desktop area of the display, excluding taskbars, docked windows, and docked tool bars.")> _
    Public ReadOnly Property WorkingArea() As Rectangle
        Get
            Return New Rectangle(Me.m_Screen.WorkingArea)
        End Get
    End Property

End Class
