' Exposes a Windows Forms tab page collection to COM clients as TabPage wrappers. The live
' collection is kept in a field and also given to the base class's Attach. Add, Remove and IndexOf
' unwrap each wrapper with Detach before calling the collection. Item and Current go the other
' way, casting stored pages to TabPageEx and following their back-reference to the wrapper.
Imports System.Runtime.InteropServices '' Used for COM
Imports System.ComponentModel '' Used for Description function

Imports System.Windows.Forms


' Wraps a tab control's page collection and hands out Kixforms.TabPage objects.
<ProgId(""), _
Description("Contains a collection of TabPage objects."), _
ClassInterface(ClassInterfaceType.AutoDual), _
Guid(TabPageCollection.Guid)> _
Public Class TabPageCollection
    Inherits CollectionBase

    ''' <summary>
    ''' The live collection owned by the tab control. This object never copies it.
    ''' </summary>
    Private m_TabPageCollection As Global.System.Windows.Forms.TabControl.TabPageCollection

#Region "COM GUIDs"
    ' This GUID provides the COM identity for this class.
    ' If you change it, existing clients will no longer
    ' be able to access the class.
    Public Const Guid As String = "4F56925B-4F59-4343-BD1C-21BBEC48B0F5"
#End Region

    ''' <summary>
    ''' TabControl.TabPages builds a new instance on every read, each around the same collection.
    ''' </summary>
    Sub New(ByVal TabPageCollection As Global.System.Windows.Forms.TabControl.TabPageCollection)
        Attach(TabPageCollection)
    End Sub

    <ComVisible(False)> _
    Overloads Sub Attach(ByVal TabPageCollection As Global.System.Windows.Forms.TabControl.TabPageCollection)
        m_TabPageCollection = TabPageCollection
        MyBase.Attach(m_TabPageCollection)
    End Sub

    <DescriptionAttribute("Adds a tab page to the collection.")> _
    Public Function Add(ByVal page As TabPage) As TabPage
        ' Casting to the Windows Forms page type selects the collection's Add overload that takes
        ' a page. The same wrapper is returned so the caller can keep using it.
        m_TabPageCollection.Add(CType(page.Detach, Global.System.Windows.Forms.TabPage))
        Return page
    End Function

    <DescriptionAttribute("Removes a tab page from the collection.")> _
    Public Function Remove(ByVal page As TabPage)
        m_TabPageCollection.Remove(page.Detach)
    End Function

    <DescriptionAttribute("Returns the index of the specified tab page in the collection.")> _
    Public Function IndexOf(ByVal TabPage As TabPage)
        ' Because the lookup uses the inner page, a wrapper whose page is not in the control gives
        ' -1.
        Return m_TabPageCollection.IndexOf(TabPage.Detach)
    End Function

    Default Public Overloads Property Item(ByVal index As Integer) As TabPage
        <DescriptionAttribute("Retrieves the tab page at the specified indexed location in the collection.")> _
        Get
            ' An index outside 0 to Count-1 raises the collection's own out-of-range error. The
            ' result is the same wrapper object the page was created with.
            Return CType(CType(m_TabPageCollection.Item(index), TabPageEx).Detach, TabPage)
        End Get
        Set(ByVal Value As TabPage)

        End Set
    End Property

    <ComVisible(False)> _
    Public Overrides ReadOnly Property Current() As Object
        Get
            ' The base class's enumerator walks the inner pages, and this mapping makes
            ' enumeration yield wrappers.
            Return CType(m_Enumerator.Current, TabPageEx).Detach
        End Get
    End Property

End Class
