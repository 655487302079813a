' Wraps a Windows Forms tab control so that COM script clients can use it. The constructor creates
' a TabControlEx and Attach links the two objects both ways: the inner control's Detach returns
' this wrapper, and this wrapper's Detach returns the inner control. Properties forward to the
' inner control. Wrapper types such as ImageList, Size and TabPage are unwrapped with Detach when
' set and wrapped again when read. A selection change is not raised as a COM event. If a script
' string has been assigned, an event record carrying that string and this wrapper is added to
' System.MessageQueue for later handling.
Imports System.Runtime.InteropServices '' Used for COM
Imports System.ComponentModel '' Used for Description function

Imports System.Windows.Forms

''' <summary>
''' Manages a related set of tab pages.
''' </summary>
<Guid(TabControl.ClassId), _
Description("Manages a related set of tab pages."), _
ProgId(""), _
ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class TabControl
    Inherits Control

#Region "COM GUIDs"
    ' This GUID provides the COM identity for this class.
    ' If you change it, existing clients will no longer
    ' be able to access the class.
    Public Const ClassId As String = "A92FACC9-D221-4041-B778-4BB36499A914"
#End Region

    ''' <summary>
    ''' Nothing goes to the base constructor, and the real inner control is supplied afterwards
    ''' through Attach.
    ''' </summary>
    Sub New()
        MyBase.New(Nothing)

        Attach(New TabControlEx)

    End Sub

    ''' <summary>
    ''' Declared WithEvents, so every assignment to this field hooks OnSelectedIndexChanged to the
    ''' new control and unhooks it from the old one.
    ''' </summary>
    Private WithEvents m_TabControl As TabControlEx

    <ComVisible(False)> _
    Overloads Function Attach(ByVal TabControl As Object) As Object
        ' Implicit conversion from Object happens at run time, so an argument that is not a
        ' TabControlEx fails here.
        m_TabControl = TabControl
        ' Gives the inner control a back-reference to this wrapper. The field must already be set
        ' for this call to reach the right object.
        m_TabControl.Attach(Me)
        ' The base class receives the same inner control, so inherited members work on the control
        ' this wrapper forwards to.
        MyBase.Attach(m_TabControl)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object
        Return m_TabControl
    End Function

    Public Property Alignment() As TabAlignment
        <DescriptionAttribute("Gets or sets the area of the control (for example, along the top) where the tabs are aligned.")> _
        Get
            Return m_TabControl.Alignment
        End Get
        Set(ByVal value As TabAlignment)
            m_TabControl.Alignment = value
        End Set
    End Property

    Public Property Appearance() As TabAppearance
        <DescriptionAttribute("Gets or sets the visual appearance of the control's tabs.")> _
        Get
            Return m_TabControl.Appearance
        End Get
        Set(ByVal value As TabAppearance)
            m_TabControl.Appearance = value
        End Set
    End Property

    Public Property ImageList() As ImageList
        <DescriptionAttribute("Gets or sets the images to display on the control's tabs.")> _
        Get
            ' Each read builds a new ImageList wrapper around the inner control's current list, so
            ' two reads return different wrapper objects.
            Return New ImageList(m_TabControl.ImageList)
        End Get
        Set(ByVal value As ImageList)
            ' Unwraps the script-side ImageList with Detach. Assigning Nothing fails at
            ' value.Detach before the inner control is touched.
            m_TabControl.ImageList = value.Detach
        End Set
    End Property

    Public Property ItemSize() As Size
        <DescriptionAttribute("Gets or sets the size of the control's tabs.")> _
        Get
            ' A new Size wrapper is built from the inner value on every read.
            Return New Size(m_TabControl.ItemSize)
        End Get
        Set(ByVal value As Size)
            m_TabControl.ItemSize = value.Detach
        End Set
    End Property

    Public Property MultiLine() As Boolean
        <DescriptionAttribute("Gets or sets a value indicating whether more than one row of tabs can be displayed.")> _
        Get
            Return m_TabControl.Multiline
        End Get
        Set(ByVal value As Boolean)
            m_TabControl.Multiline = value
        End Set
    End Property

    Public Property SelectedIndex() As Integer
        <DescriptionAttribute("Gets or sets the index of the currently-selected tab page.")> _
        Get
            Return m_TabControl.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            m_TabControl.SelectedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Script text queued on selection change. While it is empty, selection changes queue nothing.
    ''' </summary>
    Private m_SelectedIndexChanged As String = ""

    Public Property SelectedIndexChanged() As String
        <DescriptionAttribute("Gets or sets the code to execute when the SelectedIndex property is changed.")> _
        Get
            Return m_SelectedIndexChanged
        End Get
        Set(ByVal value As String)
            m_SelectedIndexChanged = value
        End Set
    End Property

    Public Property SelectedTab() As TabPage
        <DescriptionAttribute("Gets or sets the currently-selected tab page.")> _
        Get
            ' With no pages, or no selection, the inner control reports Nothing. Without this
            ' check, the cast below would fail.
            If m_TabControl.SelectedTab Is Nothing Then Return Nothing
            ' Maps the inner page back to its script wrapper through the back-reference that the
            ' TabPage constructor set. A page that was not created as a TabPageEx fails this cast.
            Return CType(CType(m_TabControl.SelectedTab, TabPageEx).Detach, TabPage)
        End Get
        Set(ByVal value As TabPage)
            ' Only the inner page is passed to Windows Forms, so the value must be a wrapper
            ' created by TabPage.
            m_TabControl.SelectedTab = value.Detach
        End Set
    End Property

    Public Property SizeMode() As TabSizeMode
        <DescriptionAttribute("Gets or sets the way that the control's tabs are sized.")> _
        Get
            Return m_TabControl.SizeMode
        End Get
        Set(ByVal value As TabSizeMode)
            m_TabControl.SizeMode = value
        End Set
    End Property

    Public ReadOnly Property TabPages() As TabPageCollection
        <DescriptionAttribute("Gets the collection of tab pages in this tab control.")> _
        Get
            ' Each read wraps the same live page collection again, so changes made through any of
            ' these wrappers reach the control.
            Return New TabPageCollection(m_TabControl.TabPages)
        End Get
    End Property

    Private m_EventArgs As New EventArgs

    <ComVisible(False)> _
    Public Sub OnSelectedIndexChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_TabControl.SelectedIndexChanged
        ' An empty string means no handler script was assigned, so nothing is queued.
        If m_SelectedIndexChanged.Length <> 0 Then
            ' A new record per change keeps entries already waiting in the queue independent of
            ' later changes.
            Dim e1 As EventArgs = New EventArgs
            e1.Sender = Me
            e1.EventString = m_SelectedIndexChanged
            System.MessageQueue.Add(e1)
        End If
    End Sub

End Class

''' <summary>
''' The inner Windows Forms tab control holds one object reference. Each Attach overwrites it and
''' Detach returns it, which is how code holding the inner control finds the wrapper.
''' </summary>
<ComVisible(False)> Public Class TabControlEx
    Inherits Global.System.Windows.Forms.TabControl
    Implements Global.IConnect

    Private m_Object As Object
    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function
    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_Object
    End Function
End Class
