Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<Assembly: Global.System.Reflection.AssemblyTitle("Kixforms")>

''' <summary>
''' Application state lives in a shared flag, so every wrapper instance reports the same IsRunning
''' value for the whole process.
''' </summary>
<Description("Provides methods and properties to manage an application, such as methods to start and stop an application, and properties to get information about an application.")> _
<Guid("3AEA2298-D6D1-4855-9A7E-8A3E8A273783")> _
<ProgId("")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class [Application]
    Private Shared m_IsRunning As Boolean = False

    <Description("Informs all message pumps that they must terminate, and then closes all application windows after the messages have been processed.")> _
    Public Sub [Exit]()
        ' Fully qualified because inside this project the name System resolves to the System class
        ' below, not to the framework namespace. The framework call asks every message loop to end
        ' and closes the process's open forms.
        Global.System.Windows.Forms.Application.Exit()
        ' The flag is cleared after the Windows Forms call returns, so IsRunning reads False from
        ' then on.
        m_IsRunning = False
    End Sub

    ''' <summary>
    ''' Run gives no Windows Forms message loop of its own; any event handling for the shown form
    ''' comes from the script's later DoEvents calls.
    ''' </summary>
    <Description("Begins running a standard application message loop on the current thread, and makes the specified form visible.")> _
    Sub Run(Optional ByVal form As Form=Nothing)
        ' The flag is set before the form check, so it becomes True even when no form is passed.
        m_IsRunning=True
		' Only a form whose runtime type is exactly Form is shown; Nothing and derived types are
		' skipped.
		If form IsNot Nothing AndAlso form.GetType() is GetType(Form) Then
            ' Show is non-modal and returns at once, so Run returns right after the form appears.
            form.Show()				
		End If
    End Sub
	
	Public ReadOnly Property IsRunning() As Boolean
		<Description("Gets a value indicating whether the application is running.")> _
		Get
			' Assigning to the property name sets the value the getter returns; it reflects the
			' last Run or Exit call made through any instance.
			IsRunning = m_IsRunning
		End Get
	End Property
	
	<Description("Processes all Windows messages currently in the message queue.")> _	
	Function DoEvents(Optional ByVal wait As Boolean = True ) As String
		' System here names the System class of this file, whose SharedDoEvents drains the shared
		' event queue. With wait True the call keeps pumping until some event is queued; with wait
		' False and an empty queue it returns "" at once.
		DoEvents = System.SharedDoEvents(wait)
	End Function
	
	<Description("Enables Windows XP visual styles for the application.")> _	
	Sub EnableVisualStyles()
		' Visual styles only reach controls whose window handles are created after this call, so
		' it has to come before any form or control is built.
		Global.System.Windows.Forms.Application.EnableVisualStyles()	
		' OnExit only hands back its argument, and the result is discarded here.
		System.OnExit(Nothing)
	End Sub
	
	Public ReadOnly Property ProductName() As String
		<Description("Gets the product name associated with this application.")> _
		Get
            ' GetExecutingAssembly is the assembly that holds this code, so the title read is the
            ' AssemblyTitle attribute at the top of this file, and the property returns
            ' "Kixforms".
            Dim titleAttribute As [Reflection].AssemblyTitleAttribute
            Dim attributes As Object()
			Dim assembly As [Reflection].Assembly =[Reflection].Assembly.GetExecutingAssembly()
			attributes =assembly.GetCustomAttributes(GetType([Reflection].AssemblyTitleAttribute),False)
			' Requires the executing assembly to carry an AssemblyTitleAttribute; with none, the
			' array is empty and indexing it throws.
			titleAttribute=CType(attributes(0),[Reflection].AssemblyTitleAttribute)
			Return titleAttribute.Title
		End Get
	End Property
	
	ReadOnly Property ProductVersion() As String
		<Description("Gets a Version object that identifies this application.")> _
		Get
			Return [Reflection].Assembly.GetExecutingAssembly().GetName().Version.ToString()
		End Get
	End Property	
	
    ReadOnly Property UserAppDataPath() As String
        <Description("Gets the path for the application data of a roaming user.")> _
        Get
            ' Read from Windows Forms on every access; nothing is cached in this class.
            Return Global.System.Windows.Forms.Application.UserAppDataPath
		End Get
	End Property
	
	ReadOnly Property Version() As Version
		<Description("Gets a Version object that describes the major, minor, build, and revision numbers associated with this application.")> _
		Get
			' A new Version instance is built on every read.
			Return New Version([Reflection].Assembly.GetExecutingAssembly().GetName().Version)
		End Get
	End Property				
End Class

''' <summary>
''' Wraps a framework ArrayList for scripts. IConnect lets other code swap the wrapped list in and
''' out, and the class is its own enumerator so a script can loop over it.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Guid("1AE000A1-9734-4aab-B924-65DB25AE7BA5")> _
<ProgId("")> _
<Description("Implements a collection whose size is dynamically increased as required.")> _
Public Class [ArrayList]
    Implements [Global].IConnect
	Implements IEnumerable
	Implements IEnumerator
	
	Public Sub New()
        ' The parameterless constructor wraps a fresh empty list; the other constructor shares the
        ' caller's list.
        Attach(New Global.System.Collections.ArrayList())
    End Sub	
	
	''' <summary>
	''' Every member forwards to this list, so after Attach(Nothing) they all throw
	''' NullReferenceException.
	''' </summary>
	Private m_ArrayList as Global.System.Collections.ArrayList
    ''' <summary>
    ''' Nothing until GetEnumerator first runs; set again on each GetEnumerator call.
    ''' </summary>
    Private m_Enumerator As IEnumerator    ' The current IEnumerator object

    ''' <summary>
    ''' The list passed in is not copied, so changes made through either reference show in both.
    ''' </summary>
    Sub New(ByVal ArrayList As Global.System.Collections.ArrayList)
        Attach(ArrayList)
    End Sub
	
    <ComVisible(False)> _
    Public Function Attach(ByVal ArrayList As Object) As Object Implements [Global].IConnect.Attach
		' CType throws InvalidCastException unless the argument is a System.Collections.ArrayList
		' or Nothing. The function has no Return, so callers always receive Nothing.
		m_ArrayList = CType(ArrayList, Global.System.Collections.ArrayList)		
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object Implements [Global].IConnect.Detach
        ' Hands back the wrapped list itself, and the wrapper keeps referring to it afterwards.
        ' Both sides then see each other's changes.
        Return (m_ArrayList)
    End Function

	<Description("Adds an object to the end of the ArrayList.")> _
    Function Add(ByVal value As Object) As Object
        ' ArrayList.Add appends and grows capacity as needed. Returning the value lets a script
        ' use the added item in the same expression.
        m_ArrayList.Add(value)
		System.OnExit(Nothing)	
        Return value
    End Function	
	
	<Description("Removes all elements from the ArrayList.")> _
    Sub Clear()
        ' Count drops to 0, while the list keeps its capacity.
        m_ArrayList.Clear()	
    End Sub
	
	Public ReadOnly Overridable Property Count() As Integer
		<Description("Gets the number of elements actually contained in the ArrayList.")> _
		Get
			Count = m_ArrayList.Count
		End Get
	End Property
	
	<Description("Returns the index within the collection of the specified item.")> _
	Function IndexOf(ByVal value As Object) As Integer
		' Matching uses Equals, the first match wins, and -1 means no match. For the list a, b, a,
		' IndexOf("a") gives 0.
		IndexOf = m_ArrayList.IndexOf(value)
	End Function
	
    <Description("Inserts an element into the ArrayList at the specified index.")> _
    Function Insert(ByVal Index As Integer, ByVal Value As Object) As Object
        ' Index may equal Count to append at the end; a larger or negative index makes ArrayList
        ' throw ArgumentOutOfRangeException.
        m_ArrayList.Insert(index, Value)
        ' Returns the inserted value, as Add does. With Count 2, Insert(2, x) appends x at index 2
        ' and Count becomes 3.
        Return Value
    End Function

    Default ReadOnly Property Item(ByVal index As Integer) As Object
        <Description("Gets or sets the element at the specified index.")> _
        Get
            ' Scripts can only read through this indexer; an index outside 0 to Count - 1 throws
            ' ArgumentOutOfRangeException.
            Return m_ArrayList.Item(index)
        End Get
    End Property

    <Description("Removes the first occurrence of a specific object from the ArrayList.")> _
    Sub Remove(ByVal obj As Object)
        ' Only the first equal element is removed; nothing happens when no element matches.
        m_ArrayList.Remove(obj)
    End Sub

    <Description("Removes the element at the specified index of the ArrayList.")> _
    Public Overridable Sub RemoveAt(ByVal Index As Integer)
        ' Later elements shift down by one. For a, b, c, RemoveAt(0) leaves b at index 0 and Count
        ' 2.
        m_ArrayList.RemoveAt(Index)
    End Sub
	
	<Description("Under development.")> _
	Sub [Sort]()
		' Uses the default comparer, so all elements must be comparable with each other or
		' ArrayList throws InvalidOperationException.
		m_ArrayList.Sort()
	End Sub		
	
    ' This is used to implement the IEnumerable and IEnumerator interfaces
    Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Each enumeration gets a copy of this object holding a new enumerator, so nested
        ' loops over the same collection keep their own place
        m_Enumerator = m_ArrayList.GetEnumerator()
        ' MemberwiseClone is a shallow copy, so the clone and this object share m_ArrayList. This
        ' object's own m_Enumerator has also just been replaced, so reading Current on it follows
        ' the most recently started loop.
        Return MemberwiseClone()
    End Function
	
    ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
            ' Valid only after GetEnumerator has run; before that m_Enumerator is Nothing.
            Return m_Enumerator.Current
        End Get
    End Property

    ' IEnumerator: Returns True if there is at least one more element in the collection.
    <ComVisible(false)> _
    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        ' Adding or removing elements during enumeration makes this throw
        ' InvalidOperationException.
        Return m_Enumerator.MoveNext()
    End Function

    ' IEnumerator: Start over at the start of the collection.
    <ComVisible(false)> _
    Public Sub Reset() Implements IEnumerator.Reset
        ' Puts the enumerator before the first element again; MoveNext has to be called before
        ' Current gives a value.
        m_Enumerator.Reset()
    End Sub    	
	
End Class

''' <summary>
''' The start object a script creates first. Its shared members hold the event queue that the
''' wrappers fill and DoEvents empties, and the helpers every wrapper calls.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Guid("0E7D3C51-6A3B-4F0C-9B52-3C1D2E8F4A71")> _
<ProgId("Kixforms.System")> _
<Description("Creates the objects of the library and processes their events.")> _
Public Class System

	''' <summary>
	''' Queued events in arrival order; index 0 is the oldest. ReadOnly fixes only the reference, so
	''' wrappers can still add to the list. ComVisible(False) keeps it out of the script interface.
	''' </summary>
	<ComVisible(False)> Public Shared ReadOnly MessageQueue As New Global.System.Collections.Generic.List(Of EventArgs)
	''' <summary>
	''' One generator for the whole process, so every caller draws from the same sequence instead of
	''' seeding a new generator each time.
	''' </summary>
	<ComVisible(False)> Public Shared ReadOnly Random As New Global.System.Random()
	''' <summary>
	''' The event that the last SharedDoEvents call returned. It is kept until the next call, so
	''' that call can run PostProcess on it after the script has handled it.
	''' </summary>
	Private Shared m_LastEvent As EventArgs = Nothing

	''' <summary>
	''' Runs after each call a script makes and hands its argument back.
	''' </summary>
	<ComVisible(False)> _
	Public Shared Function OnExit(Optional ByVal value As Object = Nothing) As Object
		' Returns its argument unchanged, so OnExit(Nothing) gives Nothing and OnExit(x) gives x.
		Return value
	End Function

	''' <summary>
	''' Finishes the event handed out last time, then returns the code of the oldest queued event,
	''' processing Windows messages until one comes when wait is True.
	''' </summary>
	<ComVisible(False)> _
	Public Shared Function SharedDoEvents(ByVal wait As Boolean) As String
		' The previous event is finished only here, at the start of the next call. The script has
		' therefore seen and handled it before PostProcess runs.
		If m_LastEvent IsNot Nothing Then m_LastEvent.PostProcess()
		' Cleared before the loop so that a call returning "" leaves no event for the next call to
		' post-process a second time.
		m_LastEvent = Nothing
		Do
			' Pumping the Windows messages is what runs control handlers, which add events to
			' MessageQueue during this call.
			Global.System.Windows.Forms.Application.DoEvents()
			If MessageQueue.Count > 0 Then
				' Takes the oldest event first. With A then B queued, this call returns A's string
				' and leaves B. The next call post-processes A and then returns B without waiting.
				m_LastEvent = MessageQueue(0)
				MessageQueue.RemoveAt(0)
				' PreProcess runs before the string is returned, so the event's state is ready
				' when the script acts on the code.
				m_LastEvent.PreProcess()
				Return m_LastEvent.EventString
			End If
			' Non-waiting callers get the empty string when the pump produced nothing.
			If Not wait Then Return ""
			' The 10 ms pause keeps the waiting loop from spinning the CPU between pumps. The loop
			' ends only once an event is queued.
			Global.System.Threading.Thread.Sleep(10)
		Loop
	End Function

	' One member for each class whose objects a script makes itself; each returns a new object.
	<Description("Creates a Form.")> Public Function Form() As Kixforms.Form
		' Each factory call builds a new object with no caching, so two calls to Form give two
		' separate forms.
		Return New Kixforms.Form()
	End Function
	<Description("Creates a Button.")> Public Function Button() As Kixforms.Button
		Return New Kixforms.Button()
	End Function
	<Description("Creates a CheckBox.")> Public Function CheckBox() As Kixforms.CheckBox
		Return New Kixforms.CheckBox()
	End Function
	<Description("Creates a RadioButton.")> Public Function RadioButton() As Kixforms.RadioButton
		Return New Kixforms.RadioButton()
	End Function
	<Description("Creates a Label.")> Public Function Label() As Kixforms.Label
		Return New Kixforms.Label()
	End Function
	<Description("Creates a TextBox.")> Public Function TextBox() As Kixforms.TextBox
		Return New Kixforms.TextBox()
	End Function
	<Description("Creates a RichTextBox.")> Public Function RichTextBox() As Kixforms.RichTextBox
		Return New Kixforms.RichTextBox()
	End Function
	<Description("Creates a ListItem.")> Public Function ListItem(Optional ByVal text As String = Nothing, Optional ByVal value As Object = Nothing) As Kixforms.ListItem
		' Both arguments are passed on as given, including Nothing when the script omits them.
		Return New Kixforms.ListItem(text, value)
	End Function
	<Description("Creates a ComboBox.")> Public Function ComboBox() As Kixforms.ComboBox
		Return New Kixforms.ComboBox()
	End Function
	<Description("Creates a ListBox.")> Public Function ListBox() As Kixforms.ListBox
		Return New Kixforms.ListBox()
	End Function
	<Description("Creates a NumericUpDown.")> Public Function NumericUpDown() As Kixforms.NumericUpDown
		Return New Kixforms.NumericUpDown()
	End Function
	<Description("Creates a VScrollBar.")> Public Function VScrollBar() As Kixforms.VScrollBar
		Return New Kixforms.VScrollBar()
	End Function
	<Description("Creates a ProgressBar.")> Public Function ProgressBar() As Kixforms.ProgressBar
		Return New Kixforms.ProgressBar()
	End Function
	<Description("Creates a PictureBox.")> Public Function PictureBox() As Kixforms.PictureBox
		Return New Kixforms.PictureBox()
	End Function
	<Description("Creates a GroupBox.")> Public Function GroupBox() As Kixforms.GroupBox
		Return New Kixforms.GroupBox()
	End Function
	<Description("Creates a Panel.")> Public Function Panel() As Kixforms.Panel
		Return New Kixforms.Panel()
	End Function
	<Description("Creates a Splitter.")> Public Function Splitter() As Kixforms.Splitter
		Return New Kixforms.Splitter()
	End Function
	<Description("Creates a TabControl.")> Public Function TabControl() As Kixforms.TabControl
		Return New Kixforms.TabControl()
	End Function
	<Description("Creates a TabPage.")> Public Function TabPage(Optional ByVal text As String = Nothing) As Kixforms.TabPage
		Return New Kixforms.TabPage(text)
	End Function
	<Description("Creates a StatusBar.")> Public Function StatusBar() As Kixforms.StatusBar
		Return New Kixforms.StatusBar()
	End Function
	<Description("Creates a StatusBarPanel.")> Public Function StatusBarPanel(Optional ByVal text As String = Nothing) As Kixforms.StatusBarPanel
		Return New Kixforms.StatusBarPanel(text)
	End Function
	<Description("Creates a ToolBar.")> Public Function ToolBar() As Kixforms.ToolBar
		Return New Kixforms.ToolBar()
	End Function
	<Description("Creates a ToolBarButton.")> Public Function ToolBarButton(Optional ByVal text As String = Nothing) As Kixforms.ToolBarButton
		Return New Kixforms.ToolBarButton(text)
	End Function
	<Description("Creates an ImageList.")> Public Function ImageList() As Kixforms.ImageList
		Return New Kixforms.ImageList()
	End Function
	<Description("Creates a ListView.")> Public Function ListView() As Kixforms.ListView
		Return New Kixforms.ListView()
	End Function
	<Description("Creates a ListViewItem.")> Public Function ListViewItem(Optional ByVal text As String = Nothing, Optional ByVal imageIndex As Integer = Nothing) As Kixforms.ListViewItem
		' An Integer parameter defaulting to Nothing takes the value 0 in Visual Basic, so an
		' omitted imageIndex arrives as 0.
		Return New Kixforms.ListViewItem(text, imageIndex)
	End Function
	<Description("Creates a ListViewSubItem.")> Public Function ListViewSubItem(Optional ByVal text As String = Nothing) As Kixforms.ListViewSubItem
		Return New Kixforms.ListViewSubItem(text)
	End Function
	<Description("Creates a ColumnHeader.")> Public Function ColumnHeader(Optional ByVal text As String = Nothing, Optional ByVal width As Integer = 60, Optional ByVal alignment As HorizontalAlignment = HorizontalAlignment.Left) As Kixforms.ColumnHeader
		' An omitted width and alignment give a 60-wide, left-aligned column.
		Return New Kixforms.ColumnHeader(text, width, alignment)
	End Function
	<Description("Creates a TreeView.")> Public Function TreeView() As Kixforms.TreeView
		Return New Kixforms.TreeView()
	End Function
	<Description("Creates a TreeNode.")> Public Function TreeNode(Optional ByVal text As Object = Nothing) As Kixforms.TreeNode
		Return New Kixforms.TreeNode(text)
	End Function
	<Description("Creates a ToolTip.")> Public Function ToolTip() As Kixforms.ToolTip
		Return New Kixforms.ToolTip()
	End Function
	<Description("Creates a PropertyGrid.")> Public Function PropertyGrid() As Kixforms.PropertyGrid
		Return New Kixforms.PropertyGrid()
	End Function
	<Description("Creates a DataGrid.")> Public Function DataGrid() As Kixforms.DataGrid
		Return New Kixforms.DataGrid()
	End Function
	<Description("Creates a DataGridCell.")> Public Function DataGridCell(Optional ByVal rowNumber As Integer = 0, Optional ByVal columnNumber As Integer = 0) As Kixforms.DataGridCell
		Return New Kixforms.DataGridCell(rowNumber, columnNumber)
	End Function
	<Description("Creates a DataGridTableStyle.")> Public Function DataGridTableStyle() As Kixforms.DataGridTableStyle
		Return New Kixforms.DataGridTableStyle()
	End Function
	<Description("Creates a DataGridColumnStyle.")> Public Function DataGridColumnStyle() As Kixforms.DataGridColumnStyle
		Return New Kixforms.DataGridColumnStyle()
	End Function
	<Description("Creates an UserControl.")> Public Function UserControl() As Kixforms.UserControl
		Return New Kixforms.UserControl()
	End Function
	<Description("Creates a Timer.")> Public Function Timer() As Kixforms.Timer
		Return New Kixforms.Timer()
	End Function
	<Description("Creates a NotifyIcon.")> Public Function NotifyIcon() As Kixforms.NotifyIcon
		Return New Kixforms.NotifyIcon()
	End Function
	<Description("Creates a MainMenu.")> Public Function MainMenu() As Kixforms.MainMenu
		Return New Kixforms.MainMenu()
	End Function
	<Description("Creates a ContextMenu.")> Public Function ContextMenu() As Kixforms.ContextMenu
		Return New Kixforms.ContextMenu()
	End Function
	<Description("Creates a MenuItem.")> Public Function MenuItem(Optional ByVal text As String = Nothing, Optional ByVal click As String = Nothing, Optional ByVal shortcut As Shortcut = Kixforms.Shortcut.None) As Kixforms.MenuItem
		' The click handler name travels as a plain string. The shortcut defaults to
		' Kixforms.Shortcut.None when the script leaves it out.
		Return New Kixforms.MenuItem(text, click, shortcut)
	End Function
	<Description("Creates a MessageBox.")> Public Function MessageBox() As Kixforms.MessageBox
		Return New Kixforms.MessageBox()
	End Function
	<Description("Creates an InputBox.")> Public Function InputBox() As Kixforms.InputBox
		Return New Kixforms.InputBox()
	End Function
	<Description("Creates an OpenFileDialog.")> Public Function OpenFileDialog() As Kixforms.OpenFileDialog
		Return New Kixforms.OpenFileDialog()
	End Function
	<Description("Creates a SaveFileDialog.")> Public Function SaveFileDialog() As Kixforms.SaveFileDialog
		Return New Kixforms.SaveFileDialog()
	End Function
	<Description("Creates a FolderBrowserDialog.")> Public Function FolderBrowserDialog() As Kixforms.FolderBrowserDialog
		Return New Kixforms.FolderBrowserDialog()
	End Function
	<Description("Creates a FontDialog.")> Public Function FontDialog() As Kixforms.FontDialog
		Return New Kixforms.FontDialog()
	End Function
	<Description("Creates a Color.")> Public Function Color() As Kixforms.Color
		Return New Kixforms.Color()
	End Function
	<Description("Creates a Font.")> Public Function Font(Optional ByVal name As String = Nothing, Optional ByVal size As Single = Nothing, Optional ByVal style As FontStyle = FontStyle.Regular) As Kixforms.Font
		' A Single defaulting to Nothing is 0, so an omitted size reaches the Font constructor as
		' 0.
		Return New Kixforms.Font(name, size, style)
	End Function
	<Description("Creates a Point.")> Public Function Point(Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0) As Kixforms.Point
		Return New Kixforms.Point(x, y)
	End Function
	<Description("Creates a Size.")> Public Function Size(ByVal width As Integer, ByVal height As Integer) As Kixforms.Size
		' Unlike Point and Rectangle, Size has no defaults, so a script must give both width and
		' height.
		Return New Kixforms.Size(width, height)
	End Function
	<Description("Creates a Rectangle.")> Public Function Rectangle(Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0, Optional ByVal width As Integer = 0, Optional ByVal height As Integer = 0) As Kixforms.Rectangle
		Return New Kixforms.Rectangle(x, y, width, height)
	End Function
	<Description("Creates a Pen.")> Public Function Pen(ByVal color As Kixforms.Color, Optional ByVal width As Single = 1) As Kixforms.Pen
		' An omitted width gives a pen 1 unit wide.
		Return New Kixforms.Pen(color, width)
	End Function
	<Description("Creates a SolidBrush.")> Public Function SolidBrush(Optional ByVal color As Kixforms.Color = Nothing) As Kixforms.SolidBrush
		Return New Kixforms.SolidBrush(color)
	End Function
	<Description("Creates a HatchBrush.")> Public Function HatchBrush(ByVal hatchStyle As Drawing2D.HatchStyle, ByVal foreColor As Kixforms.Color, Optional ByVal backColor As Kixforms.Color = Nothing) As Kixforms.HatchBrush
		' Only backColor is optional here; hatchStyle and foreColor must be given.
		Return New Kixforms.HatchBrush(hatchStyle, foreColor, backColor)
	End Function
	<Description("Creates a TextureBrush.")> Public Function TextureBrush(ByVal bitmap As Kixforms.Image) As Kixforms.TextureBrush
		Return New Kixforms.TextureBrush(bitmap)
	End Function
	<Description("Creates a Graphics, whose FromImage draws on a bitmap.")> Public Function Graphics() As Kixforms.Graphics
		Return New Kixforms.Graphics()
	End Function
	<Description("Creates a Bitmap.")> Public Function Bitmap(Optional ByVal filename As String = Nothing) As Kixforms.Bitmap
		Return New Kixforms.Bitmap(filename)
	End Function
	<Description("Creates an Image.")> Public Function Image() As Kixforms.Image
		Return New Kixforms.Image()
	End Function
	<Description("Creates an ImageFormat.")> Public Function ImageFormat() As Kixforms.ImageFormat
		Return New Kixforms.ImageFormat()
	End Function
	<Description("Creates an Icon.")> Public Function Icon(Optional ByVal filename As String = Nothing) As Kixforms.Icon
		Return New Kixforms.Icon(filename)
	End Function
	<Description("Creates a Cursor.")> Public Function Cursor() As Kixforms.Cursor
		Return New Kixforms.Cursor()
	End Function
	<Description("Creates a Cursors.")> Public Function Cursors() As Kixforms.Cursors
		Return New Kixforms.Cursors()
	End Function
	<Description("Creates a Screen.")> Public Function Screen() As Kixforms.Screen
		Return New Kixforms.Screen()
	End Function
	<Description("Creates an Application.")> Public Function Application() As Kixforms.Application
		Return New Kixforms.Application()
	End Function
	<Description("Creates an ArrayList.")> Public Function ArrayList() As Kixforms.ArrayList
		Return New Kixforms.ArrayList()
	End Function
	<Description("Creates a SortedList.")> Public Function SortedList() As Kixforms.SortedList
		Return New Kixforms.SortedList()
	End Function
	<Description("Creates a Collection.")> Public Function Collection() As Kixforms.Collection
		Return New Kixforms.Collection()
	End Function
	<Description("Creates a DictionaryEntry.")> Public Function DictionaryEntry(Optional ByVal key As Object = Nothing, Optional ByVal value As Object = Nothing) As Kixforms.DictionaryEntry
		Return New Kixforms.DictionaryEntry(key, value)
	End Function
	<Description("Creates a DataSet.")> Public Function DataSet() As Kixforms.DataSet
		Return New Kixforms.DataSet()
	End Function
	<Description("Creates a DataTable.")> Public Function DataTable(Optional ByVal tableName As String = Nothing) As Kixforms.DataTable
		Return New Kixforms.DataTable(tableName)
	End Function
	<Description("Creates a DataColumn.")> Public Function DataColumn(Optional ByVal columnName As String = Nothing, Optional ByVal dataType As String = Nothing) As Kixforms.DataColumn
		Return New Kixforms.DataColumn(columnName, dataType)
	End Function
	<Description("Creates a DataView.")> Public Function DataView() As Kixforms.DataView
		Return New Kixforms.DataView()
	End Function
	<Description("Creates a File.")> Public Function File() As Kixforms.File
		Return New Kixforms.File()
	End Function
	''' <summary>
	''' By default the stream is opened for reading and writing, and other handles may read the file
	''' but not write it while this stream is open.
	''' </summary>
	<Description("Creates a FileStream.")> Public Function FileStream(ByVal path As String, ByVal mode As FileMode, Optional ByVal access As FileAccess = FileAccess.ReadWrite, Optional ByVal share As FileShare = FileShare.Read) As Kixforms.FileStream
		Return New Kixforms.FileStream(path, mode, access, share)
	End Function
	<Description("Creates a MemoryStream.")> Public Function MemoryStream() As Kixforms.MemoryStream
		Return New Kixforms.MemoryStream()
	End Function
	<Description("Creates an Encoding.")> Public Function Encoding() As Kixforms.Encoding
		Return New Kixforms.Encoding()
	End Function
	<Description("Creates an Environment.")> Public Function Environment() As Kixforms.Environment
		Return New Kixforms.Environment()
	End Function
	<Description("Creates a Math.")> Public Function Math() As Kixforms.Math
		Return New Kixforms.Math()
	End Function
	<Description("Creates a Process.")> Public Function Process() As Kixforms.Process
		Return New Kixforms.Process()
	End Function
	<Description("Creates a ProcessStartInfo.")> Public Function ProcessStartInfo(Optional ByVal filename As String = Nothing, Optional ByVal arguments As String = Nothing) As Kixforms.ProcessStartInfo
		Return New Kixforms.ProcessStartInfo(filename, arguments)
	End Function
	<Description("Creates a Dns.")> Public Function Dns() As Kixforms.Dns
		Return New Kixforms.Dns()
	End Function
	<Description("Creates an IpAddress.")> Public Function IpAddress() As Kixforms.IpAddress
		Return New Kixforms.IpAddress()
	End Function
	<Description("Creates a TCPClient.")> Public Function TCPClient(Optional ByVal hostName As String = Nothing, Optional ByVal port As Integer = 0) As Kixforms.TCPClient
		' An omitted host and port arrive as Nothing and 0 and are passed through unchanged.
		Return New Kixforms.TCPClient(hostName, port)
	End Function
	<Description("Creates a TCPListener.")> Public Function TCPListener(ByVal address As Kixforms.IpAddress, ByVal port As Integer) As Kixforms.TCPListener
		' Both the address and the port are required here.
		Return New Kixforms.TCPListener(address, port)
	End Function
	<Description("Creates a Sound.")> Public Function Sound() As Kixforms.Sound
		Return New Kixforms.Sound()
	End Function
	<Description("Creates a Type.")> Public Function Type(Optional ByVal typeName As String = Nothing) As Kixforms.Type
		Return New Kixforms.Type(typeName)
	End Function
	<Description("Creates a Version.")> Public Function Version(Optional ByVal value As Object = Nothing) As Kixforms.Version
		Return New Kixforms.Version(value)
	End Function
	<Description("Creates a Nothing.")> Public Function [Nothing]() As Kixforms.[Nothing]
		' The brackets are needed because Nothing is a Visual Basic keyword, both as the member
		' name and as the type name.
		Return New Kixforms.[Nothing]()
	End Function

End Class
