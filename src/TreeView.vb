' Wraps a native TreeViewEx so most properties read and write straight through, while node and
' image-list values leave as new wrapper objects and come back in unwrapped by their Detach. Four
' native events are forwarded only when their script string is non-empty: each handler copies the
' event data into a project event-args object and adds it to System.MessageQueue. BeforeExpand,
' BeforeSelect and AfterLabelEdit are cancelled natively at that moment, so an expand or select
' happens only when the queued object's PostProcess performs it. Both constructors go through
' Attach, so m_TreeView is set before any member runs.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Forms = System.Windows.Forms

<Guid("B7C987F9-6EE5-4f82-A8B3-47FA6405E10D")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Displays a hierarchical collection of labeled items, each represented by a TreeNode.")> _
Public Class TreeView : Inherits Control

   ''' <summary>
   ''' WithEvents: assigning this field wires the Handles methods below to the new native control
   ''' and unhooks them from the previous one.
   ''' </summary>
   Friend WithEvents m_TreeView As TreeViewEx

   ''' <summary>
   ''' The four script strings start empty, and an empty string means the matching native event is
   ''' neither queued nor cancelled.
   ''' </summary>
   Private m_AfterLabelEdit As String = ""
   ''' <summary>
   ''' The args fields start as fresh objects, so a read before any event returns an empty args
   ''' object rather than Nothing; the Expand and Select PreProcess methods later replace theirs.
   ''' </summary>
   Private m_AfterLabelEditEventArgs As New NodeLabelEditEventArgs
   Private m_AfterSelect As String = ""
   Private m_AfterSelectEventArgs As New TreeViewEventArgs
   Private m_BeforeExpand As String = ""
   Private m_BeforeExpandEventArgs As New TreeViewBeforeExpandEventArgs
   Private m_BeforeSelect As String = ""
   Private m_BeforeSelectEventArgs As New TreeViewBeforeSelectEventArgs


   ''' <summary>
   ''' Creates its own native tree control and attaches to it.
   ''' </summary>
   Public Sub New()
     Attach(New TreeViewEx())
   End Sub

   ''' <summary>
   ''' Wraps an existing native control instead of creating one.
   ''' </summary>
   Public Sub New(TreeViewEx As TreeViewEx)
     Attach(TreeViewEx)
   End Sub


   <ComVisible(False)>
   Public Function Attach(TreeViewEx As Object) As Object
     m_TreeView = TreeViewEx
     m_TreeView.Attach(Me)
     MyBase.Attach(TreeViewEx)
   End Function

   <ComVisible(False)>
   Public Function Detach() As Object
     Return m_TreeView
   End Function


   Public Property AfterLabelEdit As String
     <Description("")>
     Get
       Return m_AfterLabelEdit
     End Get
     Set(ByVal value As String)
       m_AfterLabelEdit = value
     End Set
   End Property

   ''' <summary>
   ''' A non-empty AfterSelect queues the event but cancels nothing, since the native selection has
   ''' already happened.
   ''' </summary>
   Public Property AfterSelect As String
     <Description("Gets or sets the code to execute after the tree node is selected.")>
     Get
       Return m_AfterSelect
     End Get
     Set(ByVal value As String)
       m_AfterSelect = value
     End Set
   End Property

   Public Property AfterLabelEditEventArgs As NodeLabelEditEventArgs
     <Description("Provides data for the AfterLabelEdit event.")>
     Get
       Return m_AfterLabelEditEventArgs
     End Get
     Set(value As NodeLabelEditEventArgs)
       m_AfterLabelEditEventArgs = value
     End Set
   End Property

   ''' <summary>
   ''' TreeViewAfterSelectEventArgs.PreProcess stores the queued args here, so while the script runs
   ''' this returns that event's data.
   ''' </summary>
   Public Property AfterSelectEventArgs As TreeViewEventArgs
     <Description("Provides data for the AfterSelect event.")>
     Get
       Return m_AfterSelectEventArgs
     End Get
     Set(value As TreeViewEventArgs)
       m_AfterSelectEventArgs = value
     End Set
   End Property

   Public Property BeforeExpand As String
     <Description("Gets or sets the code to execute before the tree node is expanded.")>
     Get
       Return m_BeforeExpand
     End Get
     Set(ByVal value As String)
       m_BeforeExpand = value
     End Set
   End Property

   ''' <summary>
   ''' TreeViewBeforeExpandEventArgs.PreProcess stores itself here; the backing field has the
   ''' subclass type, so a value must be a TreeViewBeforeExpandEventArgs for the implicit conversion
   ''' to succeed.
   ''' </summary>
   Public Property BeforeExpandEventArgs As TreeViewCancelEventArgs
     <Description("Provides data for the BeforeExpand event.")>
     Get
       Return m_BeforeExpandEventArgs
     End Get
     Set(value As TreeViewCancelEventArgs)
       m_BeforeExpandEventArgs = value
     End Set
   End Property

   ''' <summary>
   ''' Filled by TreeViewBeforeSelectEventArgs.PreProcess; as with BeforeExpandEventArgs, only that
   ''' subclass fits the backing field.
   ''' </summary>
   Public Property BeforeSelectEventArgs As TreeViewCancelEventArgs
     <Description("Provides data for the BeforeSelect event.")>
     Get
       Return m_BeforeSelectEventArgs
     End Get
     Set(value As TreeViewCancelEventArgs)
       m_BeforeSelectEventArgs = value
     End Set
   End Property

   ''' <summary>
   ''' Script text; when non-empty, OnBeforeSelect cancels the native selection and queues it
   ''' instead.
   ''' </summary>
   Public Property BeforeSelect As String
     <Description("Occurs before the tree node is selected.")>
     Get
       Return m_BeforeSelect
     End Get
     Set(ByVal value As String)
       m_BeforeSelect = value
     End Set
   End Property

   <Description("Prevents the control from drawing until the EndUpdate method is called.")>
   Public Overrides Sub BeginUpdate()
      m_TreeView.BeginUpdate()
   End Sub

   ''' <summary>
   ''' Converts between the project BorderStyle and the Windows Forms one by number; both use None
   ''' 0, FixedSingle 1, Fixed3D 2.
   ''' </summary>
   Public Property BorderStyle As BorderStyle
     <Description("Gets or sets the border style of the tree view control.")>
     Get
       Return m_TreeView.BorderStyle
     End Get
     Set(value As BorderStyle)
       m_TreeView.BorderStyle = value
     End Set
   End Property

   Public Property CheckBoxes As Boolean
     <Description("Gets or sets a value indicating whether check boxes are displayed next to the tree nodes in the tree view control.")>
     Get
       Return m_TreeView.CheckBoxes
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.CheckBoxes = value
     End Set
   End Property

   <Description("Resumes drawing of the tree view control after drawing is suspended by the BeginUpdate method.")>
   Public Overrides Sub EndUpdate()
      m_TreeView.EndUpdate()
   End Sub

   Public Property FullRowSelect As Boolean
     <Description("Gets or sets a value indicating whether the selection highlight spans the width of the tree view control.")>
     Get
       Return m_TreeView.FullRowSelect
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.FullRowSelect = value
     End Set
   End Property

   Public Property HideSelection As Boolean
     <Description("Gets or sets a value indicating whether the selected tree node remains highlighted even when the tree view has lost the focus.")>
     Get
       Return m_TreeView.HideSelection
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.HideSelection = value
     End Set
   End Property

   Public Property HotTracking As Boolean
     <Description("Gets or sets a value indicating whether a tree node label takes on the appearance of a hyperlink as the mouse pointer passes over it.")>
     Get
       Return m_TreeView.HotTracking
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.HotTracking = value
     End Set
   End Property

   Public Property ImageIndex As Int32
     <Description("Gets or sets the image-list index value of the default image that is displayed by the tree nodes.")>
     Get
       Return m_TreeView.ImageIndex
     End Get
     Set(ByVal value As Int32)
       m_TreeView.ImageIndex = value
     End Set
   End Property

   ''' <summary>
   ''' Each read wraps the native list in a new ImageList object, so two reads never return the same
   ''' reference; the setter calls Detach on the value, so it needs a non-Nothing value.
   ''' </summary>
   Public Property ImageList As ImageList
     <Description("Gets or sets the ImageList that contains the Image objects used by the tree nodes.")>
     Get
       Return New ImageList(m_TreeView.ImageList)
     End Get
     Set(ByVal value As ImageList)
       m_TreeView.ImageList = value.Detach()
     End Set
   End Property

   Public Property Indent As Int32
     <Description("Gets or sets the distance to indent each of the child tree node levels.")>
     Get
       Return m_TreeView.Indent
     End Get
     Set(ByVal value As Int32)
       m_TreeView.Indent = value
     End Set
   End Property

   Public Property ItemHeight As Int32
     <Description("Gets or sets the height of each tree node in the tree view control.")>
     Get
       Return m_TreeView.ItemHeight
     End Get
     Set(ByVal value As Int32)
       m_TreeView.ItemHeight = value
     End Set
   End Property

   Public Property LabelEdit As Boolean
     <Description("Gets or sets a value indicating whether the label text of the tree nodes can be edited.")>
     Get
       Return m_TreeView.LabelEdit
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.LabelEdit = value
     End Set
   End Property

   ''' <summary>
   ''' Each read builds a new TreeNodeCollection wrapper around the native Nodes collection.
   ''' </summary>
   Public ReadOnly Property Nodes As TreeNodeCollection
     <Description("Gets the collection of tree nodes that are assigned to the tree view control.")>
     Get
       Return New TreeNodeCollection(m_TreeView.Nodes)
     End Get
   End Property

   Public Property PathSeparator As String
     <Description("Gets or sets the delimiter string that the tree node path uses.")>
     Get
       Return m_TreeView.PathSeparator
     End Get
     Set(ByVal value As String)
       m_TreeView.PathSeparator = value
     End Set
   End Property

   Public Property Scrollable As Boolean
     <Description("Gets or sets a value indicating whether the tree view control displays scroll bars when they are needed.")>
     Get
       Return m_TreeView.Scrollable
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.Scrollable = value
     End Set
   End Property

   Public Property SelectedImageIndex As Int32
     <Description("Gets or sets the image list index value of the image that is displayed when a tree node is selected.")>
     Get
       Return m_TreeView.SelectedImageIndex
     End Get
     Set(ByVal value As Int32)
       m_TreeView.SelectedImageIndex = value
     End Set
   End Property

   ''' <summary>
   ''' Reads wrap the native selected node in a new TreeNode each time; writes unwrap with Detach. A
   ''' write raises the native BeforeSelect, which OnBeforeSelect would cancel and queue while
   ''' BeforeSelect is set, so TreeViewBeforeSelectEventArgs.PostProcess removes that handler around
   ''' its own write.
   ''' </summary>
   Public Property SelectedNode As TreeNode
     <Description("Gets or sets the tree node that is currently selected in the tree view control.")>
     Get
       Return New TreeNode(m_TreeView.SelectedNode)
     End Get
     Set(value As TreeNode)
       m_TreeView.SelectedNode = value.Detach()
     End Set
   End Property

   Public Property ShowLines As Boolean
     <Description("Gets or sets a value indicating whether lines are drawn between tree nodes in the tree view control.")>
     Get
       Return m_TreeView.ShowLines
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.ShowLines = value
     End Set
   End Property

   Public Property ShowPlusMinus As Boolean
     <Description("Gets or sets a value indicating whether plus-sign (+) and minus-sign (-) buttons are displayed next to tree nodes that contain child tree nodes.")>
     Get
       Return m_TreeView.ShowPlusMinus
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.ShowPlusMinus = value
     End Set
   End Property

   Public Property ShowRootLines As Boolean
     <Description("Gets or sets a value indicating whether lines are drawn between the tree nodes that are at the root of the tree view.")>
     Get
       Return m_TreeView.ShowRootLines
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.ShowRootLines = value
     End Set
   End Property

   Public Property Sorted As Boolean
     <Description("Gets or sets a value indicating whether the tree nodes in the tree view are sorted.")>
     Get
       Return m_TreeView.Sorted
     End Get
     Set(ByVal value As Boolean)
       m_TreeView.Sorted = value
     End Set
   End Property


   ''' <summary>
   ''' Once a callback is set, the native label edit is always cancelled. The script gets copies of
   ''' CancelEdit, Label and the node, and PostProcess applies the label unless it cancels.
   ''' </summary>
   <ComVisible(False)>
   Public Sub OnOnAfterLabelEdit(sender As Object, e As Forms.NodeLabelEditEventArgs) Handles m_TreeView.AfterLabelEdit
     ' Length converts implicitly to Boolean, so any non-zero length counts as set.
     If m_AfterLabelEdit.Length Then
       Dim ne As New NodeLabelEditEventArgs
       ne.Sender = Me
       ne.EventString = m_AfterLabelEdit
       ' Read before the native CancelEdit is forced to True below; a Label of Nothing means the
       ' user left the text unchanged or cancelled.
       ne.CancelEdit = e.CancelEdit
       ne.Label = e.Label
       ne.Node = New TreeNode(e.Node)
       System.MessageQueue.Add(ne)
       e.CancelEdit = True
     End If
   End Sub

   <ComVisible(False)>
   Public Sub OnAfterSelect(sender As Object, e As Forms.TreeViewEventArgs) Handles m_TreeView.AfterSelect
     If m_AfterSelect.Length Then
       Dim te As New TreeViewAfterSelectEventArgs
       ' The native action is kept so the script can tell mouse, keyboard or programmatic
       ' selection apart; programmatic selection arrives as Unknown.
       te.Action = e.Action
       te.Node = New TreeNode(e.Node)
       te.Sender = Me
       te.EventString = m_AfterSelect
       System.MessageQueue.Add(te)
     End If
   End Sub

   <ComVisible(False)>
   Public Sub OnBeforeExpand(sender As Object, e As Forms.TreeViewCancelEventArgs) Handles m_TreeView.BeforeExpand
     If m_BeforeExpand.Length Then
       Dim ne As New TreeViewBeforeExpandEventArgs
       ' The native Cancel is copied before being forced to True, so the script starts from what
       ' earlier handlers decided.
       ne.Cancel = e.Cancel
       ne.Action = e.Action
       ne.Node = New TreeNode(e.Node)
       ne.Sender = Me
       ne.EventString = m_BeforeExpand
       System.MessageQueue.Add(ne)
       ' Stops the native expansion now; TreeViewBeforeExpandEventArgs.PostProcess expands the
       ' node later unless the script set Cancel.
       e.Cancel = True
     End If
   End Sub

   <ComVisible(False)>
   Public Sub OnBeforeSelect(sender As Object, e As Forms.TreeViewCancelEventArgs) Handles m_TreeView.BeforeSelect
     ' Example: a click on a node cancels the native select and queues these args; if the script
     ' leaves Cancel False, PostProcess assigns SelectedNode and the native AfterSelect then
     ' fires.
     If m_BeforeSelect.Length Then
       Dim ne As New TreeViewBeforeSelectEventArgs
       ne.Cancel = e.Cancel
       ne.Action = e.Action
       ne.Node = New TreeNode(e.Node)
       ne.Sender = Me
       ne.EventString = m_BeforeSelect
       System.MessageQueue.Add(ne)
       ' Blocks the native selection; it changes only when PostProcess later assigns SelectedNode
       ' with Cancel still False.
       e.Cancel = True
     End If
   End Sub
   
 End Class
