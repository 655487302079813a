' Wraps Windows Forms menus for COM callers. Menu holds the framework menu and builds child
' collections and parent lookups from it; MainMenu and MenuItem extend it, and MenuItemCollection
' lists items. Each MenuItem is backed by a MenuItemEx, which keeps a reference back to its
' wrapper, so collection access and enumeration return the original MenuItem instead of a new one.
' Click and Popup hold script text: when the framework raises the matching event and that text is
' non-empty, an event-args object carrying the wrapper and the text is added to
' System.MessageQueue.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Guid("10656E1A-8788-45e1-A0E7-561A9E855A2F"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), _
Description("Represents the menu structure of a form.")> _
Public Class MainMenu
  Inherits Menu


  Private m_MainMenu As Global.System.Windows.Forms.MainMenu

  Public Sub New()
    MyBase.New()
    m_MainMenu = New Global.System.Windows.Forms.MainMenu
    ' Menu.Attach stores the same object in the base field, which MenuItems and GetMainMenu read.
    Attach(m_MainMenu)
    System.OnExit(Nothing)
  End Sub

  Public Sub New(ByVal MainMenu As Global.System.Windows.Forms.MainMenu)
    MyBase.New()
    Me.m_MainMenu = MainMenu
    Attach(m_MainMenu)
  End Sub

  <ComVisible(False)> Public Function Detach() As Global.System.Windows.Forms.MainMenu
    Return m_MainMenu
  End Function


  <Description("Gets the Form that contains this control.")> Public Function GetForm() As Form
    ' Expects the hosting framework form to be a FormEx and returns the wrapper that Detach gives
    ' back. If the menu is on no form, the Detach call on Nothing throws; a host form of any other
    ' type throws InvalidCastException.
    GetForm = CType(CType(m_MainMenu.GetForm, FormEx).Detach, Form)
  End Function

End Class


<Guid("BC7F7C7D-3711-471d-903E-4866AA453F7E"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), _
Description("Represents the base functionality for all menus.")> _
Public Class Menu
  ''' <summary>
  ''' Set only through Attach; GetMainMenu and MenuItems both need it attached first.
  ''' </summary>
  Private m_Menu As Global.System.Windows.Forms.Menu

  Public Sub New()
    MyBase.New()
  End Sub

  <ComVisible(False)> Public Sub Attach(ByVal Menu As Global.System.Windows.Forms.Menu)
    m_Menu = Menu
  End Sub


  <Description("Gets the MainMenu that contains this menu.")> Public Function GetMainMenu() As MainMenu
    ' Each call builds a new MainMenu wrapper around the framework parent.
    Return New MainMenu(m_Menu.GetMainMenu)
  End Function


  Public ReadOnly Property MenuItems() As MenuItemCollection
    <Description("Gets a value indicating the collection of MenuItem objects associated with the menu.")> Get
      ' Returns a new wrapper over the live framework collection, so changes made through it
      ' appear in the menu.
      Return New MenuItemCollection(m_Menu.MenuItems)
    End Get
  End Property
End Class


<Guid("E827A8E0-3937-41b3-8869-CAED5A983A19"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), _
Description("Represents an individual item that is displayed within a MainMenu or ContextMenu.")> _
Public Class MenuItem
  Inherits Menu

  ''' <summary>
  ''' Declared WithEvents so that OnOnClick and OnOnPopup receive its events; assigning a new item
  ''' in Attach moves both handlers to that item.
  ''' </summary>
  Friend WithEvents m_MenuItem As MenuItemEx
  Dim m_Name As String = ""
  ''' <summary>
  ''' Script text for the Click and Popup events; while a value is empty, its event queues nothing.
  ''' </summary>
  Dim m_Click As String = ""
  Dim m_Popup As String = ""

  ''' <summary>
  ''' Links the new MenuItemEx back to this wrapper before attaching it. The click text is stored
  ''' after Attach because Attach resets m_Click; stored earlier, it would be lost.
  ''' </summary>
  Sub New(Optional ByVal text As String = Nothing, Optional ByVal click As String = Nothing, Optional ByVal shortcut As Shortcut = Kixforms.Shortcut.None)

    Dim newItem As New MenuItemEx
      newItem.Attach(Me)
      newItem.Text = text
      newItem.Shortcut = shortcut
      Attach(newItem)
      If Not click Is Nothing Then m_Click = click

  End Sub

  Public Sub New(ByVal MenuItem As MenuItemEx)

    MyBase.New()
    ' Overwrites the framework item's back-reference, so later lookups through it return this
    ' instance.
    MenuItem.Attach(Me)
    Attach(MenuItem)

  End Sub

  ''' <summary>
  ''' Stores the object twice: as the base framework Menu, for MenuItems and GetMainMenu, and as
  ''' MenuItemEx, for the properties and events here. Both casts must succeed. m_Click is cleared,
  ''' while m_Popup and m_Name keep their values.
  ''' </summary>
  <ComVisible(False)> Public Function Attach(ByVal MenuItemEx As Object) As Object
    MyBase.Attach(CType(MenuItemEx, Global.System.Windows.Forms.Menu))
    m_MenuItem = CType(MenuItemEx, MenuItemEx)
    m_Click = ""
  End Function

  <ComVisible(False)> Public Function Detach() As Object
    Return m_MenuItem
  End Function


  Public Property Checked() As Boolean
    <Description("Gets or sets a value indicating whether a check mark appears next to the text of the menu item.")> Get
      Return m_MenuItem.Checked
    End Get
    Set(ByVal Value As Boolean)
      m_MenuItem.Checked = Value
    End Set
  End Property


  Public Property Enabled() As Boolean
    <Description("Gets or sets a value indicating whether the menu item is enabled.")> Get
      Return m_MenuItem.Enabled
    End Get
    Set(ByVal Value As Boolean)
      m_MenuItem.Enabled = Value
    End Set
  End Property


  Public Property Index() As Integer
    <Description("Gets or sets a value indicating the position of the menu item in its parent menu.")> Get
      Return m_MenuItem.Index
    End Get
    Set(ByVal Value As Integer)
      m_MenuItem.Index = Value
    End Set
  End Property


  Public Property MdiList() As Boolean
    <Description("Gets or sets a value indicating whether the menu item will be populated with a list of the Multiple Document Interface (MDI) child windows that are displayed within the associated form.")> Get
      Return m_MenuItem.MdiList
    End Get
    Set(ByVal Value As Boolean)
      m_MenuItem.MdiList = Value
    End Set
  End Property


  Public Property MergeOrder() As Integer
    <Description("Gets or sets a value indicating the relative position of the menu item when it is merged with another.")> Get
      Return m_MenuItem.MergeOrder
    End Get
    Set(ByVal Value As Integer)
      m_MenuItem.MergeOrder = Value
    End Set
  End Property


  Public Property MergeType() As MenuMerge
    <Description("Gets or sets a value indicating the relative position of the menu item when it is merged with another.")> Get
      Return m_MenuItem.MergeType
    End Get
    Set(ByVal Value As MenuMerge)
      m_MenuItem.MergeType = Value
    End Set
  End Property


  ''' <summary>
  ''' Kept only in this wrapper; it is never passed to the framework item.
  ''' </summary>
  Public Property Name() As String
    <Description("Gets or sets the name of the menu item.")> Get
      Return m_Name
    End Get
    Set(ByVal Value As String)
      m_Name = Value
    End Set
  End Property


  Public Property RadioCheck() As Boolean
    <Description("Gets or sets a value indicating whether the MenuItem, if checked, displays a radio-button instead of a check mark.")> Get
      Return m_MenuItem.RadioCheck
    End Get
    Set(ByVal Value As Boolean)
      m_MenuItem.RadioCheck = Value
    End Set
  End Property


  Public Property Shortcut() As Shortcut
    <Description("Gets or sets a value indicating the shortcut key associated with the menu item.")> Get
      Return m_MenuItem.Shortcut
    End Get
    Set(ByVal Value As Shortcut)
      ' The value reaches the framework enum through its string form and Enum.Parse, not by a
      ' direct cast.
      m_MenuItem.Shortcut = CType(Global.System.Enum.Parse(GetType(Global.System.Windows.Forms.Shortcut), CStr(Value)), Global.System.Windows.Forms.Shortcut)
    End Set
  End Property


  Public Property Text() As String
    <Description("Gets or sets a value indicating the caption of the menu item.")> Get
      Return m_MenuItem.Text
    End Get
    Set(ByVal Value As String)
      m_MenuItem.Text = Value
    End Set
  End Property


  Public Property Visible() As Boolean
    <Description("Gets or sets a value indicating whether the menu item is visible.")> Get
      Return m_MenuItem.Visible
    End Get
    Set(ByVal Value As Boolean)
      m_MenuItem.Visible = Value
    End Set
  End Property


  Public Property Click() As String
    <Description("Gets or sets the code to execute when the menu item is clicked or selected using a shortcut key or access key defined for the menu item.")> Get
      Return m_Click
    End Get
    Set(ByVal Value As String)
      m_Click = Value
    End Set
  End Property

  Public Property Popup() As String
    <Description("Gets or sets the code to execute before a menu item's list of menu items is displayed.")> Get
      Return m_Popup
    End Get
    Set(ByVal Value As String)
      m_Popup = Value
    End Set
  End Property


  ''' <summary>
  ''' With empty m_Click, nothing happens. Otherwise an EventArgs holding this wrapper and the
  ''' script text is added to System.MessageQueue, and the code that reads that queue runs it.
  ''' </summary>
  <ComVisible(False)> Public Sub OnOnClick(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_MenuItem.Click

    If m_Click.Length Then
      Dim args As New EventArgs
      args.Sender = Me
      args.EventString = m_Click
      System.MessageQueue.Add(args)
    End If

  End Sub

  ''' <summary>
  ''' Follows the click path but uses MenuItemPopupEventArgs, so the queued entry differs by type
  ''' and has its own PostProcess.
  ''' </summary>
  <ComVisible(False)> Public Sub OnOnPopup(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_MenuItem.Popup

    If m_Popup.Length Then
      Dim args As New MenuItemPopupEventArgs
      args.Sender = Me
      args.EventString = m_Popup
      System.MessageQueue.Add(args)
    End If

  End Sub

End Class

''' <summary>
''' A framework menu item that holds its wrapper through IConnect, so code that receives framework
''' items can get back the owning MenuItem.
''' </summary>
<ComVisible(False)> Public Class MenuItemEx
  Inherits Global.System.Windows.Forms.MenuItem
  Implements IConnect


  Private m_Object As Object
  Private m_EventArgs As EventArgs


  Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
    m_Object = value
  End Function


  Public Function Detach() As Object Implements IConnect.Detach
    Return m_Object
  End Function

End Class

<Guid("7B2E92B9-4F37-4805-824C-180950E4DF7C"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Description("Represents a collection of MenuItem objects.")> _
Public Class MenuItemCollection
  Inherits CollectionBase


  Private m_MenuItemCollection As Global.System.Windows.Forms.Menu.MenuItemCollection

  Sub New(ByVal MenuItemCollection As Global.System.Windows.Forms.Menu.MenuItemCollection)
    Attach(MenuItemCollection)
  End Sub

  <ComVisible(False)> Public Sub Attach(ByVal MenuItemCollection As Global.System.Windows.Forms.Menu.MenuItemCollection)
    m_MenuItemCollection = MenuItemCollection

    ' Also hands the collection to CollectionBase, whose enumerator supplies the framework items
    ' that Current unwraps.
    MyBase.Attach(MenuItemCollection)

  End Sub


  <Description("Adds a MenuItem to the collection.")> Public Function Add(ByVal item As MenuItem) As MenuItem
    ' Adds the backing MenuItemEx, so later Item and Current calls return this same wrapper
    ' through its back-reference.
    m_MenuItemCollection.Add(item.Detach)
    System.OnExit(Nothing)
    Return item
  End Function


  <Description("Determines if the specified MenuItem is a member of the collection.")> Public Function Contains(ByVal item As MenuItem) As Boolean
    ' Compares backing items, so the result depends on the framework item, not the wrapper
    ' instance; IndexOf and Remove work the same way.
    Contains = m_MenuItemCollection.Contains(item.Detach)
  End Function


  <Description("Retrieves the index of a specific item in the collection.")> Public Function IndexOf(ByVal item As MenuItem) As Integer
    IndexOf = m_MenuItemCollection.IndexOf(item.Detach)
  End Function


  <Description("Removes a MenuItem from the collection.")> Public Function Remove(ByVal item As MenuItem)
    m_MenuItemCollection.Remove(item.Detach)
  End Function


  Default Public Property Item(ByVal index As Integer) As MenuItem
    <Description("Retrieves the MenuItem at the specified indexed location in the collection.")> Get
      ' An item in the collection that is not a MenuItemEx throws InvalidCastException here.
      Return CType(CType(m_MenuItemCollection.Item(index), MenuItemEx).Detach, MenuItem)
    End Get
    Set(ByVal Value As MenuItem)

    End Set
  End Property

  <ComVisible(False)> Public Overrides ReadOnly Property Current() As Object
    Get
      ' Enumeration returns the original wrappers, matching Item.
      Return CType(m_Enumerator.Current, MenuItemEx).Detach
    End Get
  End Property

End Class

''' <summary>
''' Event-args type queued for Popup. Its PostProcess body is empty, so the function returns False.
''' </summary>
<ComVisible(False)> Public Class MenuItemPopupEventArgs

  Inherits EventArgs


  Overrides Function PostProcess() As Boolean

  End Function

End Class
