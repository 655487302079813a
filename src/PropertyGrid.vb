' Wraps the Windows Forms property grid for script use. PropertyGridEx is the inner grid and holds
' a back-reference to its outer PropertyGrid, which forwards sorting, toolbar and selection
' settings to it. When a property is edited, the grid's change event reaches
' OnPropertyValueChanged. That handler records the old value on one shared args object and queues
' the script text stored in PropertyValueChanged, and nothing is queued while that text is empty.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisible(False)> Public Class PropertyGridEx
    Inherits Global.System.Windows.Forms.PropertyGrid
    Implements Global.IConnect

    ''' <summary>
    ''' Back-reference to the outer wrapper, stored by Attach and handed back by Detach.
    ''' </summary>
    Private m_Object As Object

    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_Object
    End Function

End Class

<Description("Provides a user interface for browsing the properties of an object."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    Guid("DD628831-3747-49cb-91B9-960F2E026FD8")> _
Public Class PropertyGrid
    Inherits ContainerControl

    ''' <summary>
    ''' Because the field is WithEvents, assigning it hooks OnPropertyValueChanged to the new grid
    ''' and unhooks it from any earlier one.
    ''' </summary>
    Private WithEvents m_PropertyGrid As PropertyGridEx
    Private m_PropertyValueChanged As String = ""
    Private m_SelectedObject As Object = Nothing
    ''' <summary>
    ''' One instance lives as long as the control and is refilled on each change, so a script
    ''' reading it sees the old value of the latest change.
    ''' </summary>
    Private m_PropertyValueChangedEventArgs As New PropertyValueChangedEventArgs()

    Public Sub New()
        MyBase.New()
        Me.Attach(New PropertyGridEx())
    End Sub

    ''' <summary>
    ''' The field is assigned first so the typed reference and the event hookup exist, then the
    ''' inner grid gets its back-reference, then the container adopts it. The Object argument is
    ''' converted to PropertyGridEx on assignment, so any other type throws InvalidCastException.
    ''' </summary>
    <ComVisible(False)>Public Function Attach(ByVal PropertyGrid As Object) As Object
        Me.m_PropertyGrid = PropertyGrid
        Me.m_PropertyGrid.Attach(Me)
        MyBase.Attach(Me.m_PropertyGrid)
    End Function

    <ComVisible(False)>Public Function Detach() As Global.System.Windows.Forms.PropertyGrid
        Return Me.m_PropertyGrid
    End Function

    <Description("Gets or sets the type of sorting the PropertyGrid uses to display properties.")> _
    Public Property PropertySort() As Global.System.Windows.Forms.PropertySort
        Get
            Return Me.m_PropertyGrid.PropertySort
        End Get
        Set(ByVal value As Global.System.Windows.Forms.PropertySort)
            Me.m_PropertyGrid.PropertySort = value
        End Set
    End Property

    <Description("Gets or sets the code to execute when when a property value changes.")> _
    Public Property PropertyValueChanged() As String
        Get
            Return m_PropertyValueChanged
        End Get
        Set(ByVal Value As String)
            m_PropertyValueChanged = Value
        End Set
    End Property

    <Description("Provides data for the PropertyValueChanged event.")> _
    Public ReadOnly Property PropertyValueChangedEventArgs() As PropertyValueChangedEventArgs
        Get
            Return m_PropertyValueChangedEventArgs
        End Get
    End Property

    <Description("Gets or sets the object for which the grid displays properties.")> _
    Public Property SelectedObject() As Object
        Get
            Return m_SelectedObject
        End Get
        Set(ByVal value As Object)
            ' Scripts usually pass a wrapper, and its Detach yields the real object so the
            ' grid shows that object's properties. If the late-bound Detach call fails for any
            ' reason, the value is shown as passed. The getter returns the value as set.
            m_SelectedObject = value
            Try
                Me.m_PropertyGrid.SelectedObject = value.Detach
            Catch
                Me.m_PropertyGrid.SelectedObject = value
            End Try
        End Set
    End Property

    <Description("Gets or sets a value indicating whether the toolbar is visible.")> _
    Public Property ToolbarVisible() As Boolean
        Get
            Return Me.m_PropertyGrid.ToolbarVisible
        End Get
        Set(ByVal value As Boolean)
            Me.m_PropertyGrid.ToolbarVisible = value
        End Set
    End Property

    <ComVisible(False)>Public Sub OnPropertyValueChanged(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.PropertyValueChangedEventArgs) Handles m_PropertyGrid.PropertyValueChanged
        ' A String's Length converts to Boolean here: zero means no script is set and the change
        ' is dropped, while any positive length queues it.
        If m_PropertyValueChanged.Length Then
            m_PropertyValueChangedEventArgs.OldValue = e.OldValue
            ' Only the script text and this wrapper travel in the queued args; scripts read the
            ' old value from the shared PropertyValueChangedEventArgs property instead.
            Dim ea As New EventArgs()
            ea.EventString = m_PropertyValueChanged
            ea.Sender = Me
            System.MessageQueue.Add(ea)
        End If
    End Sub

End Class
