' Exposes a container control's active control to scripts, translating between scripting wrappers
' and framework controls in each direction. Attach stores the native container here and in the
' ScrollableControl base.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Description("Provides focus management functionality for controls that can function as" & _
             " a container for other controls."), _
 ProgID(""), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 Guid("E89F63F2-4DCD-4552-B378-A729AB34E781")> _
Public Class ContainerControl
    Inherits ScrollableControl

    <ComVisible(False)> _
    Public Function Attach(ByVal ContainerControl as Object) as Object
		m_ContainerControl = CType(ContainerControl, Global.System.Windows.Forms.ContainerControl)
		mybase.Attach(m_ContainerControl)
    End Function

    <ComVisible(False)> _
    Public Function Detach() as Global.System.Windows.Forms.ContainerControl
    	return m_ContainerControl
    End Function

    Public Property ActiveControl() As Control
        <Description("Gets or sets the active control on the container control.")> _
        Get
            ' This works only when the native active control implements IConnect with a Detach
            ' that returns its wrapper, as ComboBoxEx does.
            Return CType(CType(m_ContainerControl.ActiveControl, Global.IConnect).Detach(), Control)
        End Get
        Set(ByVal Value As Control)
            ' Value.Detach supplies the framework control behind the wrapper.
            m_ContainerControl.ActiveControl = Value.Detach
        End Set
    End Property

	Private m_ContainerControl as Global.System.Windows.Forms.ContainerControl
    
End Class
