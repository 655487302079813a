' Presents a framework status bar's panel collection to COM clients in terms of this library's
' StatusBarPanel wrappers. Panels going in are unwrapped with Detach, so the framework collection
' holds the actual panel objects. Panels coming out, by index or through enumeration, are wrapped
' in a new StatusBarPanel each time. StatusBar.Panels builds one of these around its control's
' live collection.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), _
ProgId(""), _
Guid("E650F34E-61D6-4C41-932E-37A0C860FAF5"), _
Description("Represents the collection of panels in a StatusBar control.")> _
Public Class StatusBarPanelCollection
    Inherits CollectionBase

#Region " class data "
    Private m_StatusBarPanelCollection As Global.System.Windows.Forms.StatusBar.StatusBarPanelCollection
#End Region

    ''' <summary>
    ''' Leaves the collection unset, so Attach must run before any member is used.
    ''' </summary>
    Sub New()
    End Sub

    Sub New(ByVal StatusBarPanelCollection As Object)
        Attach(StatusBarPanelCollection)
    End Sub

    <ComVisible(False)> _
    Overloads Function Attach(ByVal StatusBarPanelCollection As Object) As Object
        m_StatusBarPanelCollection = StatusBarPanelCollection
        ' The base CollectionBase receives the same framework collection.
        MyBase.Attach(m_StatusBarPanelCollection)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object
        Return m_StatusBarPanelCollection
    End Function

    <Description("Adds a StatusBarPanel with the specified text to the collection.")> _
    Overloads Function Add(ByVal value As StatusBarPanel) As StatusBarPanel
        m_StatusBarPanelCollection.Add(value.Detach)
        ' Returns the caller's own wrapper, which now shares its panel with the status bar, so
        ' later changes made through it show on the control.
        Return value
    End Function

    <Description("Inserts the specified StatusBarPanel into the collection at the " + _
            "specified index.")> _
    Overloads Function Insert(ByVal index As Integer, ByVal value As StatusBarPanel) _
            As StatusBarPanel
        m_StatusBarPanelCollection.Insert(index, value.Detach)
        Return value
    End Function

    <Description("Removes the specified StatusBarPanel from the collection.")> _
    Overloads Sub Remove(ByVal StatusBarPanel As StatusBarPanel)
        ' Removal matches on the framework panel, so a wrapper returned by Item, though a
        ' different object, removes the right panel.
        m_StatusBarPanelCollection.Remove(StatusBarPanel.Detach)
    End Sub

    <Description("Gets or sets the StatusBarPanel at the specified index.")> _
    Default Shadows Property Item(ByVal Index As Integer) As StatusBarPanel
        Get
            ' Two reads of one index give two different wrappers around the same framework panel.
            Return New StatusBarPanel(m_StatusBarPanelCollection.Item(Index))
        End Get
        Set(ByVal Value As StatusBarPanel)
            m_StatusBarPanelCollection.Item(Index) = Value.Detach
        End Set
    End Property

    <ComVisible(False)> _
    Public Overrides ReadOnly Property Current() As Object
        Get
            Return New StatusBarPanel(CType(m_Enumerator.Current, Global.System.Windows.Forms.StatusBarPanel))
        End Get
    End Property

End Class
