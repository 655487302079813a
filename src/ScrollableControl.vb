' Exposes the scrolling settings of an attached Windows Forms ScrollableControl. AutoScroll is
' forwarded as is, while the margin and dock padding are converted between framework values and
' this library's wrapper types. The default constructor leaves the wrapped control unset, so
' Attach must run before any property is used.
Imports System.runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing

<ProgId(""), _
Guid("7DC3D164-7379-49f5-89FD-1125C9A5EA56"), _
ClassInterface(ClassInterfaceType.AutoDual), _
Description("Defines a base class for controls that support auto-scrolling behavior.")> _
Public Class ScrollableControl
    Inherits Control

#Region " class data "
    Private m_ScrollableControl As Global.System.Windows.Forms.ScrollableControl
#End Region

    Sub New()
        MyBase.New(Nothing)
    End Sub

    ''' <summary>
    ''' The Object argument is converted implicitly to ScrollableControl on assignment, so any other
    ''' type fails with InvalidCastException.
    ''' </summary>
    Public Overloads Function Attach(ByVal ScrollableControl As Object)
        m_ScrollableControl = ScrollableControl
        MyBase.Attach(m_ScrollableControl)
    End Function

    <Description("Gets or sets a value indicating whether the container will allow the user to scroll to any controls placed outside of its visible boundaries.")> _
    Public Property AutoScroll() As Boolean
        Get
            Return m_ScrollableControl.AutoScroll
        End Get
        Set(ByVal Value As Boolean)
            m_ScrollableControl.AutoScroll = Value
        End Set
    End Property

    <Description("Gets or sets the size of the auto-scroll margin.")> _
    Public Property AutoScrollMargin() As Size
        Get
            ' The margin is a structure, so the returned wrapper holds a copy. Changing its Width
            ' or Height has no effect on the control until it is assigned back through the setter.
            Return New Size(m_ScrollableControl.AutoScrollMargin)
        End Get
        Set(ByVal Value As Size)
            m_ScrollableControl.AutoScrollMargin = Value.Detach()
        End Set
    End Property

    <Description("Gets the dock padding settings for all edges of the control.")> _
    Public ReadOnly Property DockPadding() As DockPaddingEdges
        Get
            Return New DockPaddingEdges(m_ScrollableControl.DockPadding)
        End Get
    End Property

End Class
