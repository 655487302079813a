' Wraps a framework shortcut menu, either newly created or handed in, and gives it to the Menu
' base so inherited menu members act on it. Show and SourceControl convert between scripting
' wrappers and framework objects.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Guid("1950FC33-45A8-4fbb-9BF0-277C73BBB1C9"), _
 Description("Represents a shortcut menu."), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 ProgID("")> _
Public Class ContextMenu
    Inherits Menu

    Public Sub New()
		m_ContextMenu = New Global.System.Windows.Forms.ContextMenu
		mybase.Attach(m_ContextMenu)
    End Sub

    Public Sub New(ByVal ContextMenu As Global.System.Windows.Forms.ContextMenu)
        m_ContextMenu = ContextMenu
        mybase.Attach(m_ContextMenu)
    End Sub

	<ComVisible(False)> _
    Public Shadows Function Attach(ByVal obj as Object) as Object
		' The Menu base takes the same menu, as in the constructors.
		m_ContextMenu = CType(obj, Global.System.Windows.Forms.ContextMenu)
		mybase.Attach(m_ContextMenu)
    End Function

	<ComVisible(False)> _
    Public Shadows Function Detach() as Object
    	Return m_ContextMenu
    End Function

    <Description("Displays the shortcut menu at the specified position.")> _
	Public Sub Show(ByVal control As Control, ByVal pos As Point)
		' Both arguments are unwrapped to their framework control and point before the native menu
		' is shown.
		m_ContextMenu.Show(control.Detach(), pos.Detach())
	End Sub

    Public ReadOnly Property SourceControl() As Control
        <Description("Gets the control that is displaying the shortcut menu.")> _
        Get
            ' Maps the native source control back to its wrapper through IConnect, so that control
            ' must be one that carries its wrapper.
            Return CType(CType(m_ContextMenu.SourceControl, Global.IConnect).Detach(), Control)
        End Get
    End Property

    Private m_ContextMenu as Global.System.Windows.Forms.ContextMenu
End Class
