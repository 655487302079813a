' Wraps a framework StatusBarPanel so COM clients can create panels and set their text, width,
' icon, border and autosize behaviour. The framework panel is shared with the base Component
' through Attach and returned by Detach. StatusBarPanelCollection uses Detach to put this same
' panel object into a status bar.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Guid("6C374BB9-B7B3-4869-9F4E-5015135CAF68"), _
Description("Represents a panel in a StatusBar control."), _
ClassInterface(ClassInterfaceType.AutoDual), _
ProgId("")> _
Public Class StatusBarPanel
    Inherits Component

#Region " class data "
    Private m_StatusBarPanel As Global.System.Windows.Forms.StatusBarPanel
#End Region

    Sub New(Optional ByVal text As String = Nothing)
        Dim sbp As New Global.System.Windows.Forms.StatusBarPanel
        ' Text is set only when one is given, so a panel created without it keeps the framework
        ' default.
        If Not text Is Nothing Then sbp.Text = text
        Attach(sbp)
    End Sub

    Sub New(ByVal StatusBarPanel As Global.System.Windows.Forms.StatusBarPanel)
        Attach(StatusBarPanel)
    End Sub

    <ComVisible(False)> _
    Overloads Function Attach(ByVal StatusBarPanel As Object) As Object
        m_StatusBarPanel = StatusBarPanel
        ' The base Component receives the same panel object, so members defined there act on it
        ' too.
        MyBase.Attach(m_StatusBarPanel)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Global.System.Windows.Forms.StatusBarPanel
        Return m_StatusBarPanel
    End Function

    <Description("Gets or sets a value indicating whether the status bar panel is autosized.")> _
    Property AutoSize() As StatusBarPanelAutoSize
        Get
            Return m_StatusBarPanel.AutoSize
        End Get
        Set(ByVal Value As StatusBarPanelAutoSize)
            m_StatusBarPanel.AutoSize = Value
        End Set
    End Property

    <Description("Gets or sets the icon to display within the status bar panel.")> _
    Property Icon() As Icon
        Get
            ' Each read returns a new Icon wrapper around the panel's current framework icon.
            Return New Icon(m_StatusBarPanel.Icon)
        End Get
        Set(ByVal Value As Icon)
            m_StatusBarPanel.Icon = Value.Detach()
        End Set
    End Property

    <Description("Gets or sets the minimum allowed width of the status bar panel within " + _
            "the StatusBar control.")> _
    Property MinWidth() As Integer
        Get
            Return m_StatusBarPanel.MinWidth
        End Get
        Set(ByVal Value As Integer)
            m_StatusBarPanel.MinWidth = Value
        End Set
    End Property

    <Description("Gets or sets the border style of the status bar panel.")> _
    Property BorderStyle() As Global.Kixforms.StatusBarPanelBorderStyle
        Get
            ' The framework enum is converted to this library's StatusBarPanelBorderStyle by
            ' numeric value, so members of the two enums must share their numbers.
            Return m_StatusBarPanel.BorderStyle
        End Get
        Set(ByVal Value As StatusBarPanelBorderStyle)
            m_StatusBarPanel.BorderStyle = Value
        End Set
    End Property

    <Description("Gets or sets the text of the status bar panel.")> _
    Property Text() As String
        Get
            Return m_StatusBarPanel.Text
        End Get
        Set(ByVal Value As String)
            m_StatusBarPanel.Text = Value
        End Set
    End Property

    <Description("Gets or sets the width of the status bar panel within the StatusBar control.")> _
    Property Width() As Integer
        Get
            Return m_StatusBarPanel.Width
        End Get
        Set(ByVal Value As Integer)
            ' The framework panel throws ArgumentException for a width below MinWidth.
            m_StatusBarPanel.Width = Value
        End Set
    End Property

End Class
