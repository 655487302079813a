' Pairs a Windows Forms tab page subclass with a COM-visible TabPage wrapper. The constructor
' creates the inner page, sets its caption if one is given, and links the two objects both ways.
' That back-link lets TabControl.SelectedTab and TabPageCollection turn pages read from the
' Windows Forms control back into these wrappers. ImageIndex and ToolTipText forward directly to
' the inner page.
Imports System.Drawing
Imports System.Runtime.InteropServices ' Used for COM
Imports System.ComponentModel ' Used for Description function

Imports System.Windows.Forms

''' <summary>
''' Represents a single tab page in a TabControl.
''' </summary>
<ProgId(""), _
 Guid(TabPage.Guid), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 Description("Represents a single tab page in a TabControl.")> _
Public Class TabPage
    Inherits Panel

#Region "COM GUIDs"
    ' This GUID provides the COM identity for this class.
    ' If you change it, existing clients will no longer
    ' be able to access the class.
    Public Const Guid As String = "A7FD4A56-6DDA-45f8-9D14-FD7B115801C1"
#End Region

    Public Sub New(Optional ByVal text As String = Nothing)
        MyBase.New()

        Dim page As TabPageEx
        page = New TabPageEx
        ' When Nothing is passed, the default caption is left unchanged. An empty string is still
        ' assigned.
        If Not text Is Nothing Then page.Text = text
        ' The inner page must point back to this wrapper before it is added to a control, because
        ' the Item, Current and SelectedTab reads cast pages to TabPageEx and call Detach.
        page.Attach(Me)
        Attach(page)

    End Sub

    Private m_TabPage As TabPageEx

    <ComVisible(False)> _
    Overloads Function Attach(ByVal TabPage As Global.System.Windows.Forms.TabPage) As Object
        ' The parameter is a plain Windows Forms TabPage, but the field is a TabPageEx, so any
        ' other page type fails this conversion. Unlike the control wrappers, this Attach does not
        ' set the back-reference; the constructor does that.
        m_TabPage = TabPage
        MyBase.Attach(m_TabPage)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object
        ' Returns the inner TabPageEx, which TabControl and TabPageCollection hand to the Windows
        ' Forms page collection.
        Return m_TabPage
    End Function

    Public Property ImageIndex() As Integer
        <DescriptionAttribute("Gets or sets the index to the image displayed on this tab.")> _
        Get
            Return m_TabPage.ImageIndex
        End Get
        Set(ByVal value As Integer)
            m_TabPage.ImageIndex = value
        End Set
    End Property

    Public Property ToolTipText() As String
        <DescriptionAttribute("Gets or sets the ToolTip text for this tab.")> _
        Get
            Return m_TabPage.ToolTipText
        End Get
        Set(ByVal value As String)
            m_TabPage.ToolTipText = value
        End Set
    End Property

End Class

''' <summary>
''' Windows Forms tab page that stores one object reference, the owning TabPage wrapper, set by the
''' TabPage constructor.
''' </summary>
<ComVisible(False)> Public Class TabPageEx
    Inherits Global.System.Windows.Forms.TabPage
    Implements Global.IConnect

    Private m_Object As Object
    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function
    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_Object
    End Function
End Class
