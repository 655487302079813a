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
        Global.System.Windows.Forms.Application.Exit()
        ' The flag is cleared after the Windows Forms call returns, so IsRunning reads False from
        ' then on.
        m_IsRunning = False
    End Sub

    <Description("Begins running a standard application message loop on the current thread, and makes the specified form visible.")> _
    Sub Run(Optional ByVal form As Form=Nothing)
        ' The flag is set before the form check, so it becomes True even when no form is passed.
        m_IsRunning=True
		' Only a form whose runtime type is exactly Form is shown; Nothing and derived types are
		' skipped.
		If form IsNot Nothing AndAlso form.GetType() is GetType(Form) Then
            form.Show()				
		End If
    End Sub
	
	Public ReadOnly Property IsRunning() As Boolean
		<Description("Gets a value indicating whether the application is running.")> _
		Get
			IsRunning = m_IsRunning
		End Get
	End Property
	
	<Description("Processes all Windows messages currently in the message queue.")> _	
	Function DoEvents(Optional ByVal wait As Boolean = True ) As String
		DoEvents = System.SharedDoEvents(wait)
	End Function
	
	<Description("Enables Windows XP visual styles for the application.")> _	
	Sub EnableVisualStyles()
		Global.System.Windows.Forms.Application.EnableVisualStyles()	
		System.OnExit(Nothing)
	End Sub
	
	Public ReadOnly Property ProductName() As String
		<Description("Gets the product name associated with this application.")> _
		Get
            Dim strAppTitle As [Reflection].AssemblyTitleAttribute
            Dim attributes As Object()
			Dim assembly As [Reflection].Assembly =[Reflection].Assembly.GetExecutingAssembly()
			attributes =assembly.GetCustomAttributes(GetType([Reflection].AssemblyTitleAttribute),False)
			' Requires the executing assembly to carry an AssemblyTitleAttribute; with none, the
			' array is empty and indexing it throws.
			strAppTitle=CType(attributes(0),[Reflection].AssemblyTitleAttribute)
			Return strAppTitle.Title.ToString()
		End Get
	End Property
	
	ReadOnly Property ProductVersion() As String
		<Description("Gets a Version object that identifies this application.")> _
		Get
			Return New Version([Reflection].Assembly.GetExecutingAssembly().GetName().Version).ToString()
		End Get
	End Property	
	
    ReadOnly Property UserAppDataPath() As String
        <Description("Gets the path for the application data of a roaming user.")> _
        Get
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
	
	Private m_ArrayList as Global.System.Collections.ArrayList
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
        Return (m_ArrayList)
    End Function

	<Description("Adds an object to the end of the ArrayList.")> _
    Function Add(ByVal value As Object) As Object
        m_ArrayList.Add(value)
		System.OnExit(Nothing)	
        Return value
    End Function	
	
	<Description("Removes all elements from the ArrayList.")> _
    Sub Clear()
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
		IndexOf = m_ArrayList.IndexOf(value)
	End Function
	
    <Description("Inserts an element into the ArrayList at the specified index.")> _
    Function Insert(ByVal Index As Integer, ByVal Value As Object) As Object
        ' Index may equal Count to append at the end; a larger or negative index makes ArrayList
        ' throw ArgumentOutOfRangeException.
        m_ArrayList.Insert(index, Value)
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
        ' Because we support just one enumeration on this object, remember the
        ' current state, return Me, then start over from the initial value
        m_Enumerator = m_ArrayList.GetEnumerator()
        Return Me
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

	<ComVisible(False)> Public Shared ReadOnly MessageQueue As New Global.System.Collections.Generic.List(Of EventArgs)
	<ComVisible(False)> Public Shared ReadOnly Random As New Global.System.Random()
	Private Shared m_LastEvent As EventArgs = Nothing

	''' <summary>
	''' Runs after each call a script makes and hands its argument back.
	''' </summary>
	<ComVisible(False)> _
	Public Shared Function OnExit(Optional ByVal value As Object = Nothing) As Object
		Return value
	End Function

	''' <summary>
	''' Finishes the event handed out last time, then returns the code of the oldest queued event,
	''' processing Windows messages until one comes when wait is True.
	''' </summary>
	<ComVisible(False)> _
	Public Shared Function SharedDoEvents(ByVal wait As Boolean) As String
		If m_LastEvent IsNot Nothing Then m_LastEvent.PostProcess()
		m_LastEvent = Nothing
		Do
			Global.System.Windows.Forms.Application.DoEvents()
			If MessageQueue.Count > 0 Then
				m_LastEvent = MessageQueue(0)
				MessageQueue.RemoveAt(0)
				m_LastEvent.PreProcess()
				Return m_LastEvent.EventString
			End If
			If Not wait Then Return ""
			Global.System.Threading.Thread.Sleep(10)
		Loop
	End Function

End Class
