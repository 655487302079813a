' Exposes the Windows Forms font picker to script callers by holding one
' System.Windows.Forms.FontDialog and passing the same instance to the CommonDialog base through
' Attach. The Font property converts between the native font and this library's Font wrapper in
' both directions.
Imports System
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<DescriptionAttribute("Represents a common dialog box that displays a list of fonts that are currently installed on the system."), _
ProgId(""), _
ClassInterface(ClassInterfaceType.AutoDual), _
Guid("4EAE786A-3E31-4495-87C4-1C90DB1E0B56")> _
Public Class FontDialog

    Inherits CommonDialog
    Private m_FontDialog As Global.System.Windows.Forms.FontDialog

    Sub New()
        Attach(CObj(New Global.System.Windows.Forms.FontDialog))
    End Sub

    <ComVisible(False)> _
    Public Overloads Function Attach(ByVal obj As Object) As Object
        ' Keeps the typed reference for the Font property and also passes it to the base class's
        ' Attach.
        m_FontDialog = CType(obj, Global.System.Windows.Forms.FontDialog)
        MyBase.Attach(m_FontDialog)
    End Function

    <ComVisible(False)> _
    Public Overloads Function Detach() As Object
        Return m_FontDialog
    End Function

    ''' <summary>
    ''' Gets or sets the selected font.
    ''' </summary>
    Public Property Font() As Font
        <DescriptionAttribute("Gets or sets the selected font.")> _
        Get
            ' Each read builds a new Font wrapper, so successive reads return distinct wrapper
            ' objects.
            Return New Font(m_FontDialog.Font)
        End Get
        Set(ByVal Value As Font)
            ' Detach unwraps the script-side Font to the System.Drawing.Font that the dialog
            ' needs.
            m_FontDialog.Font = Value.Detach
        End Set
    End Property

End Class
