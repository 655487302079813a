' COM-visible wrappers around Windows Forms toolbar buttons, their collection, button-click event
' data, tooltips, tree nodes and tree node collections. Each wrapper keeps one native Forms object
' in a private field, which Attach sets and Detach returns, and its properties and methods forward
' to that object. Values cross the boundary in two directions: wrapper arguments are unwrapped
' with Detach before they reach Forms, and native results come back inside a newly constructed
' wrapper. So several wrapper instances can stand for the same native object. The two collection
' classes also give the native collection to the base Attach and build element wrappers from the
' base enumerator in Current.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid attributes give each class a fixed COM identity, and AutoDual exposes a class interface
''' to COM clients; members marked ComVisible(False) stay .NET-only.
''' </summary>
<Guid("808B2A89-ED38-4b66-B969-940BDE08B66C")> _
<ProgId("")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Encapsulates a collection of ToolBarButton controls for use by the ToolBar class.")> _
Public Class ToolBarButtonCollection
Inherits CollectionBase
    ''' <summary>
    ''' Stays Nothing after the parameterless constructor, so Add, Insert, Remove and Item throw
    ''' NullReferenceException until Attach is called.
    ''' </summary>
    Private m_ToolBarButtonCollection As Global.System.Windows.Forms.ToolBar.ToolBarButtonCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal ToolBarButtonCollection As Object)
        ' The argument is typed Object and is converted to the Forms collection type when Attach
        ' assigns it, so an object of another type throws InvalidCastException.
        Attach(ToolBarButtonCollection)
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal ToolBarButtonCollection As Object)
        ' The field is assigned first, so a failed conversion throws before the base class is
        ' given anything; the base then receives the converted collection, the same object the
        ' field holds.
        m_ToolBarButtonCollection = ToolBarButtonCollection
        MyBase.Attach(m_ToolBarButtonCollection)
    End Function
    <ComVisible(False)> _
    Public Function Detach()
        ' Returns the native Forms collection so that it can be passed back to Forms APIs.
        Return m_ToolBarButtonCollection
    End Function

    <Description("Adds a new toolbar button to the end of the toolbar button collection.")> _
    Public Function Add(ByVal ToolBarButton As ToolBarButton) As ToolBarButton
        ' The Forms collection stores the native button. The caller's own wrapper is returned, not
        ' a new one, so the caller's reference stays tied to the added button.
        m_ToolBarButtonCollection.Add(ToolBarButton.Detach)
        Return ToolBarButton
    End Function

    <Description("Inserts an existing toolbar button in the toolbar button collection at the specified location.")> _
    Public Function Insert(ByVal index As Integer, ByVal ToolBarButton As ToolBarButton) As ToolBarButton
        ' Index follows the Forms collection's rules; the native button goes in and the caller's
        ' wrapper comes back.
        m_ToolBarButtonCollection.Insert(index, ToolBarButton.Detach)
        Return ToolBarButton
    End Function

    <Description("Removes a given button from the toolbar button collection.")> _
    Public Sub Remove(ByVal ToolBarButton As ToolBarButton)
        ' Removal matches the native button, so any wrapper around the same Forms button removes
        ' it.
        m_ToolBarButtonCollection.Remove(ToolBarButton.Detach)
    End Sub

    Default Public Property Item(ByVal Index As Integer) As ToolBarButton
        <Description("Gets or sets the toolbar button at the specified indexed location in the toolbar button collection.")> _
        Get
            ' Each read builds a new wrapper, so c(0) Is c(0) is False; compare the results of
            ' Detach to test whether two reads give the same button.
            Return New ToolBarButton(m_ToolBarButtonCollection.Item(Index))
        End Get
        Set(ByVal Value As ToolBarButton)
            ' A Nothing Value throws at Value.Detach before the native collection is changed.
            m_ToolBarButtonCollection.Item(Index) = Value.Detach
        End Set
    End Property


    <ComVisible(False)> _
    Public Overloads Overrides ReadOnly Property Current() As Object
        Get
            ' Each enumeration step wraps the base enumerator's current element, so For Each
            ' yields wrappers; an element of another type makes the CType throw.
            Return New ToolBarButton(CType(m_Enumerator.Current, Global.System.Windows.Forms.ToolBarButton))
        End Get
    End Property
End Class  ' ToolBarButtonCollection 

<Guid("5D42A616-C33C-480c-810E-34F738DABD5B")> _
<ProgId("")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Provides data for the ButtonClick event.")> _
Public Class ToolBarButtonClickEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Holds the clicked button's wrapper; it stays Nothing until the Button setter runs.
    ''' </summary>
    Private m_Button As ToolBarButton = Nothing


    Public Sub New()
        m_Button = Nothing
    End Sub

    <ComVisible(False)> _
    Public Overrides Function PreProcess() As Boolean
        ' DirectCast needs the base Sender to be a ToolBar, otherwise it throws; no value is
        ' assigned, so the function returns False.
        DirectCast(MyBase.Sender, ToolBar).ButtonClickEventArgs = Me
    End Function

    Public Property Button() As ToolBarButton
        <Description("Gets or sets the ToolBarButton that was clicked.")> _
        Get
            Return m_Button
        End Get
        Set(ByVal Value As ToolBarButton)
            m_Button = Value
        End Set
    End Property
End Class  ' ToolBarButtonClickEventArgs 


<Guid("228A3468-BF23-4e92-958B-4C0964DED97A")> _
<ProgId("")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Represents a Windows toolbar button.")> _
Public Class ToolBarButton
    ''' <summary>
    ''' The only state: every property below reads and writes this native button directly.
    ''' </summary>
    Private m_ToolBarButton As Global.System.Windows.Forms.ToolBarButton

    Public Sub New(Optional ByVal text As String = Nothing)
        ' A fresh native button is created for each wrapper built this way. New
        ' ToolBarButton("Save") gives it the text Save, while omitting text leaves the Forms
        ' default.
        Dim button As New Global.System.Windows.Forms.ToolBarButton()
        If text IsNot Nothing Then button.Text = text
        Attach(button)
    End Sub

    Public Sub New(ByVal ToolBarButton As Global.System.Windows.Forms.ToolBarButton)
        ' Wraps an existing button, so changes made through this wrapper show up for any other
        ' holder of the same native button.
        Attach(ToolBarButton)
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal ToolBarButton As Object)
        ' The Object argument is converted implicitly on assignment, so a non-button throws
        ' InvalidCastException.
        m_ToolBarButton = ToolBarButton
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Global.System.Windows.Forms.ToolBarButton
        Return m_ToolBarButton
    End Function


    Public Property DropDownMenu() As ContextMenu
        <Description("Gets or sets the menu to be displayed in the drop-down toolbar button.")> _
       Get
            ' Whatever the native property holds, including Nothing, is handed to the ContextMenu
            ' constructor, and a new wrapper is built on each read.
            Return New ContextMenu(m_ToolBarButton.DropDownMenu)
        End Get
        Set(ByVal Value As ContextMenu)
            ' Passing Nothing throws NullReferenceException at Value.Detach.
            m_ToolBarButton.DropDownMenu = Value.Detach
        End Set
    End Property

    Public Property Enabled() As Boolean
        <Description("Gets or sets a value indicating whether the button is enabled.")> _
        Get
            Return m_ToolBarButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBarButton.Enabled = Value
            ' Enabled is the only setter in this class that is followed by System.OnExit(Nothing).
            System.OnExit(Nothing)
        End Set
    End Property

    Public Property ImageIndex() As Integer
        <Description("Gets or sets the index value of the image assigned to the button.")> _
       Get
            Return m_ToolBarButton.ImageIndex
        End Get
        Set(ByVal Value As Integer)
            m_ToolBarButton.ImageIndex = Value
        End Set
    End Property

    Public Property PartialPush() As Boolean
        <Description("Gets or sets a value indicating whether a toggle-style toolbar button is partially pushed.")> _
       Get
            Return m_ToolBarButton.PartialPush
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBarButton.PartialPush = Value
        End Set
    End Property

    Public Property Pushed() As Boolean
        <Description("Gets or sets a value indicating whether a toggle-style toolbar button is currently in the pushed state.")> _
       Get
            Return m_ToolBarButton.Pushed
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBarButton.Pushed = Value
        End Set
    End Property

    Public ReadOnly Property Rectangle() As Rectangle
        <Description("Gets the bounding rectangle for a toolbar button.")> _
        Get
            ' System.Drawing.Rectangle is a structure, so the wrapper is built from a copy of the
            ' bounds at the time of the read.
            Return New Rectangle(m_ToolBarButton.Rectangle)
        End Get
    End Property

    Public Property Style() As ToolBarButtonStyle
        <Description("Gets or sets the style of the toolbar button.")> _
        Get
            Return m_ToolBarButton.Style
        End Get
        Set(ByVal Value As ToolBarButtonStyle)
            m_ToolBarButton.Style = Value
        End Set
    End Property

    Public Property Tag() As Object
        <Description("Gets or sets the object that contains data about the toolbar button.")> _
        Get
            ' The object is stored as-is on the native button, so code that uses the Forms
            ' button's Tag sees the same object.
            Return m_ToolBarButton.Tag
        End Get
        Set(ByVal Value As Object)
            m_ToolBarButton.Tag = Value
        End Set
    End Property

    Public Property Text() As String
        <Description("Gets or sets the text displayed on the toolbar button.")> _
        Get
            Return m_ToolBarButton.Text
        End Get
        Set(ByVal Value As String)
            m_ToolBarButton.Text = Value
        End Set
    End Property

    Public Property ToolTipText() As String
        <Description("Gets or sets the text that appears as a ToolTip for a control.")> _
         Get
            Return m_ToolBarButton.ToolTipText
        End Get
        Set(ByVal Value As String)
            m_ToolBarButton.ToolTipText = Value
        End Set
    End Property

    Public Property Visible() As Boolean
        <Description("Gets or sets a value indicating whether the toolbar button is visible.")> _
       Get
            Return m_ToolBarButton.Visible
        End Get
        Set(ByVal Value As Boolean)
            m_ToolBarButton.Visible = Value
        End Set
    End Property
End Class  ' ToolBarButton 

<Guid("48CFC815-91C0-461a-AF88-1C5B8138BE27")> _
<ProgId("")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Represents a small rectangular pop-up window that displays a brief description of a control's purpose when the mouse hovers over the control.")> _
Public Class ToolTip
    ''' <summary>
    ''' Set by both constructors, so it is never left Nothing unless Nothing is passed in.
    ''' </summary>
    Private m_ToolTip As Global.System.Windows.Forms.ToolTip


    Public Sub New()
        ' The parameterless form creates its own Forms ToolTip, with no container.
        Attach(New Global.System.Windows.Forms.ToolTip())
    End Sub

    Public Sub New(ByVal ToolTip As Global.System.Windows.Forms.ToolTip)
        Attach(ToolTip)
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal obj As Object)
        ' Implicit conversion from Object; an object that is not a Forms ToolTip throws
        ' InvalidCastException.
        m_ToolTip = obj
    End Function

    <ComVisible(False)> _
    Public Function Detach()
        Return m_ToolTip
    End Function

    Public Property Active() As Boolean
        <Description("Gets or sets a value indicating whether the ToolTip is currently active.")> _
        Get
            Return m_ToolTip.Active
        End Get
        Set(ByVal Value As Boolean)
            m_ToolTip.Active = Value
        End Set
    End Property

    Public Property AutomaticDelay() As Integer
        <Description("Gets or sets the automatic delay for the ToolTip.")> _
        Get
            Return m_ToolTip.AutomaticDelay
        End Get
        Set(ByVal Value As Integer)
            m_ToolTip.AutomaticDelay = Value
        End Set
    End Property

    Public Property AutoPopDelay() As Integer
        <Description("Gets or sets the period of time the ToolTip remains visible if the mouse pointer is stationary within a control with specified ToolTip text.")> _
        Get
            Return m_ToolTip.AutoPopDelay
        End Get
        Set(ByVal Value As Integer)
            m_ToolTip.AutoPopDelay = Value
        End Set
    End Property

    <Description("Retrieves the ToolTip text associated with the specified control.")> _
    Public Function GetToolTip(ByVal Control As Control) As String
        ' The lookup is keyed by the native control from Control.Detach, so any wrapper around the
        ' same Forms control finds the same text; a Nothing Control throws.
        Return m_ToolTip.GetToolTip(Control.Detach)
    End Function

    Public Property InitialDelay() As Integer
        <Description("Gets or sets the time that passes before the ToolTip appears.")> Get
            Return m_ToolTip.InitialDelay
        End Get
        Set(ByVal Value As Integer)
            m_ToolTip.InitialDelay = Value
        End Set
    End Property

    <Description("Removes all ToolTip text currently associated with the ToolTip control.")> _
    Public Sub RemoveAll()
        ' Clears every association held by this native ToolTip, including associations set through
        ' other wrappers or directly on the Forms object.
        m_ToolTip.RemoveAll()
    End Sub

    Public Property ReshowDelay() As Integer
        <Description("Gets or sets the length of time that must transpire before subsequent ToolTip windows appear as the mouse pointer moves from one control to another.")> Get
            Return m_ToolTip.ReshowDelay
        End Get
        Set(ByVal Value As Integer)
            m_ToolTip.ReshowDelay = Value
        End Set
    End Property

    <Description("Associates ToolTip text with the specified control.")> _
    Public Sub SetToolTip(ByVal Control As Control, ByVal Caption As String)
        ' Stored against the native control, so GetToolTip with any wrapper of that control
        ' returns Caption.
        m_ToolTip.SetToolTip(Control.Detach, Caption)
    End Sub

    Public Property ShowAlways() As Boolean
        <Description("Gets or sets a value indicating whether a ToolTip window is displayed even when its parent control is not active.")> _
        Get
            Return m_ToolTip.ShowAlways
        End Get
        Set(ByVal Value As Boolean)
            m_ToolTip.ShowAlways = Value
        End Set
    End Property
End Class  ' ToolTip 

<Guid("B60725F6-0202-423a-9D0E-D63B108688C0")> _
<ProgId("")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Represents a node of a TreeView.")> _
Public Class TreeNode
    ''' <summary>
    ''' The native node that all members forward to.
    ''' </summary>
    Private m_TreeNode As Global.System.Windows.Forms.TreeNode

    Public Sub New(Optional ByVal p1 As Object = Nothing)
        ' The optional argument selects one of three cases. Nothing creates an empty node, a Forms
        ' TreeNode is wrapped as it is, and anything else becomes the text of a new node.
        If (p1 Is Nothing) Then
            Attach(New Global.System.Windows.Forms.TreeNode)
        Else
            ' The type test is exact, so an object of a class derived from the Forms TreeNode
            ' takes the text branch below.
            If p1.GetType Is GetType(Global.System.Windows.Forms.TreeNode) Then
                Attach(p1)
            Else
                Dim n As New Global.System.Windows.Forms.TreeNode
                ' CType converts the argument to String. For example, 42 gives a node with text
                ' "42", and an object with no String conversion throws InvalidCastException.
                n.Text = CType(p1, String)
                Attach(n)
            End If
        End If
    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal TreeNode As Object)
        ' Implicit conversion from Object, so a non-node argument throws InvalidCastException
        ' here.
        m_TreeNode = TreeNode
    End Function

    <ComVisible(False)> _
    Public Function Detach()
        Return m_TreeNode
    End Function


    <Description("Initiates the editing of the tree node label.")> _
    Public Sub BeginEdit()
        m_TreeNode.BeginEdit()
        ' The same System.OnExit(Nothing) call follows as in the toolbar button's Enabled setter.
        System.OnExit(Nothing)
    End Sub


    Public Property Checked() As Boolean
        <Description("Gets or sets a value indicating whether the tree node is in a checked state.")> _
        Get
            Return m_TreeNode.Checked
        End Get
        Set(ByVal Value As Boolean)
            m_TreeNode.Checked = Value
        End Set
    End Property

    <Description("Collapses the tree node.")> _
    Public Sub Collapse()
        m_TreeNode.Collapse()
    End Sub

    <Description("Expands the tree node.")> _
    Public Sub Expand()
        m_TreeNode.Expand()
    End Sub

    Public ReadOnly Property FullPath() As String
        <Description("Gets the path from the root tree node to the current tree node.")> _
        Get
            Return m_TreeNode.FullPath
        End Get
    End Property

    Public Property ImageIndex() As Integer
        <Description("Gets or sets the image list index value of the image displayed when the tree node is in the unselected state.")> _
        Get
            Return m_TreeNode.ImageIndex
        End Get
        Set(ByVal Value As Integer)
            m_TreeNode.ImageIndex = Value
        End Set
    End Property

    Public ReadOnly Property Index() As Integer
        <Description("Gets the position of the tree node in the tree node collection.")> _
        Get
            ' The Forms value is the position among this node's siblings in its parent's
            ' collection.
            Return m_TreeNode.Index
        End Get
    End Property

    Public ReadOnly Property Nodes() As TreeNodeCollection
        <Description("Gets the collection of TreeNode objects assigned to the current tree node.")> _
        Get
            ' Each read builds a new collection wrapper over the same native collection, so nodes
            ' added through one wrapper are visible through every other.
            Return New TreeNodeCollection(m_TreeNode.Nodes)
        End Get
    End Property

    Public Property NodeFont() As Font
        <Description("Gets or sets the font used to display the text on the tree node's label.")> _
        Get
            ' Wraps the native font, which can be Nothing when the node has no font of its own,
            ' and builds a new wrapper on each read.
            Return New Font(m_TreeNode.NodeFont)
        End Get
        Set(ByVal Value As Font)
            ' A Nothing Value throws at Value.Detach.
            m_TreeNode.NodeFont = Value.Detach
        End Set
    End Property

    Public ReadOnly Property Parent() As TreeNode
        <Description("Gets the parent tree node of the current tree node.")> _
        Get
            ' At a root node t is Nothing, and so is the result, so a walk up the tree ends there.
            Dim t As Global.System.Windows.Forms.TreeNode = m_TreeNode.Parent
            Return If(t Is Nothing, Nothing, New TreeNode(t))
        End Get
    End Property

    Public ReadOnly Property NextVisibleNode() As TreeNode
        <Description("Gets the next visible tree node.")> _
         Get
            ' At the last visible node the Forms value is Nothing, and so is the result.
            Dim node As Global.System.Windows.Forms.TreeNode = m_TreeNode.NextVisibleNode
            Return If(node Is Nothing, Nothing, New TreeNode(node))
        End Get
    End Property


    Public ReadOnly Property PrevVisibleNode() As TreeNode
        <Description("Gets the previous visible tree node.")> _
        Get
            ' At the first visible node this likewise gives Nothing.
            Dim node As Global.System.Windows.Forms.TreeNode = m_TreeNode.PrevVisibleNode
            Return If(node Is Nothing, Nothing, New TreeNode(node))
        End Get
    End Property


    <Description("Removes the current tree node from the tree view control.")> _
    Public Sub Remove()
        ' Delegates to the Forms node; wrappers around it remain usable as references to the
        ' detached native node.
        m_TreeNode.Remove()
    End Sub

    Public Property SelectedImageIndex() As Integer
        <Description("Gets or sets the image list index value of the image that is displayed when the tree node is in the selected state.")> _
        Get
            Return m_TreeNode.SelectedImageIndex
        End Get
        Set(ByVal Value As Integer)
            m_TreeNode.SelectedImageIndex = Value
        End Set
    End Property

    Public Property Tag() As Object
        <Description("Gets or sets the object that contains data about the tree node.")> _
        Get
            Return m_TreeNode.Tag
        End Get
        Set(ByVal Value As Object)
            m_TreeNode.Tag = Value
        End Set
    End Property

    Public Property Text() As String
        <Description("Gets or sets the text displayed in the label of the tree node.")> _
        Get
            Return m_TreeNode.Text
        End Get
        Set(ByVal Value As String)
            m_TreeNode.Text = Value
        End Set
    End Property

    Public ReadOnly Property TreeView() As TreeView
        <Description("Gets the parent tree view that the tree node is assigned to.")> _
        Get
            ' The assignment converts implicitly, so this throws if the node belongs to a tree
            ' view of another type. For a node not yet in any tree, nativeTreeView is Nothing and
            ' the Detach call throws.
            Dim nativeTreeView As TreeViewEx = m_TreeNode.TreeView
            Return DirectCast(nativeTreeView.Detach, TreeView)
        End Get
    End Property
End Class  ' TreeNode 

<Guid("DA0E0DF7-3651-4e49-ADD2-E083D858F164")> _
<ProgId("")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Represents a collection of TreeNode objects.")> _
Public Class TreeNodeCollection
Inherits CollectionBase
    ''' <summary>
    ''' Nothing until Attach runs, so the parameterless constructor leaves Add, Insert, Item and
    ''' Remove throwing NullReferenceException.
    ''' </summary>
    Private m_TreeNodeCollection As Global.System.Windows.Forms.TreeNodeCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal TreeNodeCollection As Global.System.Windows.Forms.TreeNodeCollection)
        Attach(TreeNodeCollection)
    End Sub

    <ComVisible(False)> _
    Public Sub Attach(ByVal TreeNodeCollection As Global.System.Windows.Forms.TreeNodeCollection)
        ' The base receives the collection before the field is set. The parameter is already
        ' typed, so no conversion can fail at this point.
        MyBase.Attach(TreeNodeCollection)
        m_TreeNodeCollection = TreeNodeCollection
    End Sub

    <Description("Adds a node to the collection.")> _
    Public Function Add(ByVal TreeNode As TreeNode) As TreeNode
        ' The native node is added and the caller's own wrapper is returned, which allows calls
        ' such as c.Add(New TreeNode("Child")).Expand().
        m_TreeNodeCollection.Add(TreeNode.Detach)
        Return TreeNode
    End Function

    <Description("Inserts a node into the collection at the specified index location.")> _
    Public Function Insert(ByVal Index As Integer, ByVal TreeNode As TreeNode) As TreeNode
        ' Index rules are those of the Forms collection, which stores the native node.
        m_TreeNodeCollection.Insert(Index, TreeNode.Detach)
        Return TreeNode
    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As TreeNode
        <Description("Gets a reference to the node at the specified index location in the collection.")> _
        Get
            ' A new wrapper is made on each access, so identity tests must use Detach rather than
            ' comparing wrappers.
            Return New TreeNode(m_TreeNodeCollection.Item(index))
        End Get
    End Property

    <Description("Removes a node from the collection.")> _
    Public Sub Remove(ByVal TreeNode As TreeNode)
        ' The native collection matches by the native node, so any wrapper of that node removes
        ' it.
        m_TreeNodeCollection.Remove(TreeNode.Detach)
    End Sub

    <ComVisible(False)> _
    Public Overloads Overrides ReadOnly Property Current() As Object
        Get
            ' Each enumeration step wraps the base enumerator's current element as a TreeNode; an
            ' element of another type makes the CType throw.
            Return New TreeNode(CType(m_Enumerator.Current, Global.System.Windows.Forms.TreeNode))
        End Get
    End Property
End Class  ' TreeNodeCollection 
