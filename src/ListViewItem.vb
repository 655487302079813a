' Wraps one WinForms ListViewItem so scripted callers can read and change it through this
' program's Color, Font, Rectangle and ImageList wrappers. The wrapper either creates a new
' WinForms item or adopts an existing one, and Detach hands that item to the collection classes
' that add, insert or remove it. Getters build fresh wrappers on each read, while each setter, and
' also BeginEdit and Remove, calls OnExit with Nothing after changing the item.
Option Strict On
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.ComponentModel
Imports WindowsForms = System.Windows.Forms

<Description("Represents an item in a ListView control."), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("B43A0F25-571B-4ca5-BD19-E018F0D2B09C")> Public Class ListViewItem

    Private m_ListViewItem As WindowsForms.ListViewItem

    ''' <summary>
    ''' imageIndex defaults to Nothing, which for an Integer is 0, so New ListViewItem("A") uses
    ''' image 0 rather than no image. When text is Nothing the image index is ignored, so New
    ''' ListViewItem(, 3) builds an item with no text and the WinForms default image index.
    ''' </summary>
    Sub New(Optional ByVal text As String = Nothing, Optional ByVal imageIndex As Integer = Nothing)
        MyBase.New()
        If text Is Nothing Then
            Call Attach(New WindowsForms.ListViewItem)
        Else
            Call Attach(New WindowsForms.ListViewItem(text, imageIndex))
        End If
    End Sub

    ''' <summary>
    ''' Adopts an existing WinForms item by reference, so changes made through this wrapper show in
    ''' the ListView that owns it.
    ''' </summary>
    Sub New(ByVal ListViewItem As WindowsForms.ListViewItem)
        MyBase.New()
        Call Attach(ListViewItem)
    End Sub

    ''' <summary>
    ''' Only stores the reference; an argument that is not a WinForms ListViewItem makes the CType
    ''' throw InvalidCastException.
    ''' </summary>
    <ComVisible(False)> Function Attach(ByVal ListViewItem As Object) As Object
        m_ListViewItem = CType(ListViewItem, WindowsForms.ListViewItem)
    End Function

    <ComVisible(False)> Function Detach() As Object
        Return m_ListViewItem
    End Function

    Property BackColor() As Color
        <Description("Gets or sets the background color of the item's text.")> Get
            Return New Color(m_ListViewItem.BackColor)
        End Get
        Set(ByVal value As Color)
            ' The wrapper is unwrapped through Detach into a System.Drawing color before it is
            ' assigned.
            m_ListViewItem.BackColor = value.Detach
            Call OnExit(Nothing)
        End Set
    End Property

    <Description("Places the item text into edit mode.")> Sub BeginEdit()
        ' WinForms allows editing only when the owning ListView has LabelEdit set; otherwise
        ' BeginEdit throws InvalidOperationException.
        Call m_ListViewItem.BeginEdit()
        Call OnExit(Nothing)
    End Sub

    ReadOnly Property Bounds() As Rectangle
        <Description("Gets the bounding rectangle of the item, including subitems.")> Get
            ' WinForms asks the owning control for the rectangle, so an item in no ListView
            ' returns an empty rectangle.
            Return New Rectangle(m_ListViewItem.Bounds)
        End Get
    End Property

    Property Checked() As Boolean
        <Description("Gets or sets a value indicating whether the item is checked.")> Get
            Return m_ListViewItem.Checked
        End Get
        Set(ByVal value As Boolean)
            m_ListViewItem.Checked = value
            Call OnExit(Nothing)
        End Set
    End Property

    Property Focused() As Boolean
        <Description("Gets or sets a value indicating whether the item has focus within the list view control.")> Get
            Return m_ListViewItem.Focused
        End Get
        Set(ByVal value As Boolean)
            m_ListViewItem.Focused = value
            Call OnExit(Nothing)
        End Set
    End Property

    Property Font() As Font
        <Description("Gets or sets the font of the text displayed by the item.")> Get
            Return New Font(m_ListViewItem.Font)
        End Get
        Set(ByVal value As Font)
            m_ListViewItem.Font = CType(value.Detach, Global.System.Drawing.Font)
            Call OnExit(Nothing)
        End Set
    End Property

    Property ForeColor() As Color
        <Description("Gets or sets the foreground color of the item's text.")> Get
            Return New Color(m_ListViewItem.ForeColor)
        End Get
        Set(ByVal value As Color)
            m_ListViewItem.ForeColor = value.Detach
            Call OnExit(Nothing)
        End Set
    End Property

    Property ImageIndex() As Integer
        <Description("Gets or sets the index of the image that is displayed for the item.")> Get
            Return m_ListViewItem.ImageIndex
        End Get
        Set(ByVal value As Integer)
            m_ListViewItem.ImageIndex = value
            Call OnExit(Nothing)
        End Set
    End Property

    ReadOnly Property ImageList() As ImageList
        <Description("Gets the ImageList that contains the image displayed with the item.")> Get
            Return New ImageList(m_ListViewItem.ImageList)
        End Get
    End Property

    ReadOnly Property Index() As Integer
        <Description("Gets the zero-based index of the item within the list view control.")> Get
            ' Index is -1 while the item belongs to no ListView, for example after Remove below.
            Return m_ListViewItem.Index
        End Get
    End Property

    <Description("Removes the item from its associated list view control.")> Sub Remove()
        ' After removal the wrapper still holds the WinForms item, so that item can be added again
        ' through an items collection.
        Call m_ListViewItem.Remove()
        Call OnExit(Nothing)
    End Sub

    Property Selected() As Boolean
        <Description("Gets or sets a value indicating whether the item is selected.")> Get
            Return m_ListViewItem.Selected
        End Get
        Set(ByVal value As Boolean)
            m_ListViewItem.Selected = value
            Call OnExit(Nothing)
        End Set
    End Property

    ReadOnly Property SubItems() As ListViewSubItemCollection
        <Description("Gets a collection containing all subitems of the item.")> Get
            ' Each read wraps the item's live subitem collection in a new wrapper.
            Return New ListViewSubItemCollection(m_ListViewItem.SubItems)
        End Get
    End Property

    Property Tag() As Object
        <Description("Gets or sets an object that contains data to associate with the item.")> Get
            Return m_ListViewItem.Tag
        End Get
        Set(ByVal value As Object)
            m_ListViewItem.Tag = value
            Call OnExit(Nothing)
        End Set
    End Property

    Property Text() As String
        <Description("Gets or sets the text of the item.")> Get
            Return m_ListViewItem.Text
        End Get
        Set(ByVal value As String)
            m_ListViewItem.Text = value
            Call OnExit(Nothing)
        End Set
    End Property

    Property UseItemStyleForSubItems() As Boolean
        <Description("Gets or sets a value indicating whether the Font, ForeColor, and BackColor properties for the item are used for all of its subitems.")> Get
            Return m_ListViewItem.UseItemStyleForSubItems
        End Get
        Set(ByVal value As Boolean)
            m_ListViewItem.UseItemStyleForSubItems = value
            Call OnExit(Nothing)
        End Set
    End Property

End Class
