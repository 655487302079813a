' Pairs a COM-visible StatusBar wrapper with a StatusBarEx, a framework status bar that keeps a
' reference back to its wrapper; Attach links the two both ways. ShowPanels and SizingGrip forward
' straight to the framework control, and Panels exposes its live panel collection.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), _
Guid("8D2093EE-194B-4139-8A4A-C35FA365B580"), _
ClassInterface(ClassInterfaceType.AutoDual), _
Description("Represents a Windows status bar control.")> _
Public Class StatusBar
    Inherits Control

#Region " class data "
    Private m_StatusBar As StatusBarEx
#End Region

    Sub New()
        MyBase.New(Nothing)
        MyClass.Attach(New StatusBarEx)
    End Sub

    <ComVisible(False)> _
    Overloads Function Attach(ByVal StatusBar As Object)
        MyBase.Attach(StatusBar)
        ' The argument must be a StatusBarEx, because the implicit conversion throws
        ' InvalidCastException for any other type.
        m_StatusBar = StatusBar
        m_StatusBar.Attach(Me)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Global.System.Windows.Forms.StatusBar
        Return m_StatusBar
    End Function

    <Description("Gets the collection of StatusBar panels contained within the control.")> _
    Readonly Property Panels() As StatusBarPanelCollection
        Get
            ' Each read builds a new wrapper, but every one of them acts on the same framework
            ' collection, so panels added through any of them appear on this control.
            Return New StatusBarPanelCollection(m_StatusBar.Panels)
        End Get
    End Property

    <Description("Gets or sets a value indicating whether any panels that have been " + _
            "added to the control are displayed.")> _
    Property ShowPanels() As Boolean
        Get
            Return m_StatusBar.ShowPanels
        End Get
        Set(ByVal Value As Boolean)
            ' Panels added through Panels are shown only while this is True.
            m_StatusBar.ShowPanels = Value
        End Set
    End Property

    <Description("Gets or sets a value indicating whether a sizing grip is displayed in " + _
            "the lower-right corner of the control.")> _
    Property SizingGrip() As Boolean
        Get
            Return m_StatusBar.SizingGrip
        End Get
        Set(ByVal Value As Boolean)
            m_StatusBar.SizingGrip = Value
        End Set
    End Property

End Class

<ComVisible(False)> _
Public Class StatusBarEx
    Inherits Global.System.Windows.Forms.StatusBar
    Implements IConnect

    Private m_Object As Object

    Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
        m_Object = value
    End Function

    Function Detach() As Object Implements IConnect.Detach
        Return (m_Object)
    End Function
End Class
