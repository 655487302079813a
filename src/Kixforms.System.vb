' Wraps .NET Framework objects (data tables and views, dictionary entries, docking padding, text
' encodings, environment facts, files and file streams) in COM-visible classes with AutoDual
' interfaces. Most wrappers keep one framework object in a private field, and Attach sets it while
' Detach returns it, so one wrapper can hand its inner object to another (the DataView Table
' setter unwraps a DataTable this way). The data-bound collections act as their own enumerators
' and return a shallow copy from each GetEnumerator call. Byte data crosses into and out of the
' Encoding and FileStream wrappers as Object arrays of boxed bytes, copied element by element in
' loops.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

' DataTableCollection
<Guid("BA8DD3B5-9908-4168-9F09-80FA926A0717"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Represents the collection of tables for the DataSet.")> Public Class DataTableCollection : Implements ICollection, IEnumerable, IEnumerator
  ''' <summary>
  ''' The wrapped framework collection; every member delegates to it, so it must be set through the
  ''' constructor or Attach before use.
  ''' </summary>
  Private m_DataTableCollection As Global.System.Data.DataTableCollection
  ''' <summary>
  ''' Set only by GetEnumerator; MoveNext, Reset and Current work on it and throw until it has been
  ''' set.
  ''' </summary>
  Private m_Enumerator As IEnumerator

  Public Sub New(ByVal DataTableCollection As Global.System.Data.DataTableCollection)
    Me.Attach(DataTableCollection)
  End Sub

  <ComVisible(False)> Public Function Attach(ByVal DataTableCollection As Object)
    ' DirectCast needs the argument to be a System.Data.DataTableCollection (or Nothing); any
    ' other type throws InvalidCastException.
    Me.m_DataTableCollection = DirectCast(DataTableCollection, Global.System.Data.DataTableCollection)
  End Function ' Attach

  <ComVisible(False)> Public Function Detach() As Global.System.Data.DataTableCollection
    Return Me.m_DataTableCollection
  End Function ' Detach

  <Description("Adds a DataTable to the collection.")> Public Overloads Function Add(Optional ByVal table As DataTable = Nothing) As DataTable
    ' With a wrapper given, its inner table is added and the same wrapper comes back; with none,
    ' the framework creates a table with a default name and it is wrapped fresh.
    If Not table Is Nothing Then
      Me.m_DataTableCollection.Add(table.Detach())
      Return table
    Else
      Return New DataTable(Me.m_DataTableCollection.Add)
    End If
  End Function ' Add

  <Description("Removes a DataColumn object from the collection.")> Public Sub Remove(ByVal table As DataTable)
    Me.m_DataTableCollection.Remove(table.Detach())
  End Sub ' Remove

  <Description("Removes the table at the specified index from the collection.")> Public Sub RemoveAt(ByVal index As Integer)
    Me.m_DataTableCollection.RemoveAt(index)
  End Sub ' RemoveAt

  Default Public Property Item(ByVal index As Integer) As DataTable
    <Description("Gets the specified DataTable from the collection.")> Get
      ' Each read builds a new wrapper around the same framework table, so two reads of one index
      ' give distinct wrapper objects over one table.
      Return New DataTable(Me.m_DataTableCollection.Item(index))
    End Get
    Set(ByVal Value As DataTable)
    End Set
  End Property ' Item Get

  <ComVisible(False)> Sub CopyTo(ByVal array As Global.System.Array, ByVal index As Integer) Implements Global.System.Collections.ICollection.CopyTo
  End Sub

  Public ReadOnly Property Count() As Integer Implements Global.System.Collections.ICollection.Count
    Get
      ' Reads through to the live framework collection, so tables added or removed elsewhere show
      ' up at once.
      Return Me.m_DataTableCollection.Count
    End Get
  End Property ' Count Get

  Public ReadOnly Property IsSynchronized() As Boolean Implements Global.System.Collections.ICollection.IsSynchronized
    Get
    End Get
  End Property

  Public ReadOnly Property SyncRoot() As Object Implements Global.System.Collections.ICollection.SyncRoot
    Get
    End Get
  End Property

  ''' <summary>
  ''' The collection serves as its own enumerator. Each GetEnumerator call returns a copy with
  ''' its own state, so a loop still running keeps its place.
  ''' </summary>
  Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
    ' The field is assigned on this object before cloning; MemberwiseClone is shallow, so the copy
    ' shares the wrapped collection but owns its enumerator reference.
    Me.m_Enumerator = Me.m_DataTableCollection.GetEnumerator()
    ' A copy of this object holds the new enumerator, so nested loops keep their own.
    Return MemberwiseClone()
  End Function

  Public ReadOnly Property Current() As Object Implements Global.System.Collections.IEnumerator.Current
    Get
      ' Wraps the framework table at the current position in a new DataTable wrapper; before the
      ' first MoveNext or after the last one, the framework enumerator's Current throws.
      Return New DataTable(DirectCast(Me.m_Enumerator.Current, Global.System.Data.DataTable))
    End Get
  End Property


  <ComVisible(False)> Function MoveNext() As Boolean Implements Global.System.Collections.IEnumerator.MoveNext
    ' Returns False once every table has been visited, which ends a For Each loop.
    Return Me.m_Enumerator.MoveNext()
  End Function ' MoveNext

  <ComVisible(False)> Sub Reset() Implements Global.System.Collections.IEnumerator.Reset
    Me.m_Enumerator.Reset()
  End Sub ' Reset

End Class ' DataTableCollection


' DataView
<Guid("D446DF4C-DEE8-4158-B59C-1950CFC2BB5F"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Represents a databindable, customized view of a DataTable for sorting, filtering, searching, editing, and navigation.")> Public Class DataView
  Implements IConnect, IEnumerable, IEnumerator

  ''' <summary>
  ''' Holds the framework view that all members delegate to.
  ''' </summary>
  Private WithEvents m_DataView As Global.System.Data.DataView
  Private m_Enumerator As IEnumerator

  Public Sub New()
    ' Both fields are cleared before Attach, so an Attach that fails leaves no stale enumerator
    ' behind.
    Me.m_DataView = Nothing
    Me.m_Enumerator = Nothing
    ' The new framework view has no table yet; Table must be set before rows can be read.
    Me.Attach(New Global.System.Data.DataView)
  End Sub ' New 

  Public Sub New(ByVal DataView As Global.System.Data.DataView)
    Me.m_DataView = Nothing
    Me.m_Enumerator = Nothing
    Me.Attach(DataView)
  End Sub ' New 

  <ComVisible(False)> Function Attach(ByVal DataView As Object) Implements IConnect.Attach
    Me.m_DataView = DirectCast(DataView, Global.System.Data.DataView)
  End Function ' Attach

  <ComVisible(False)> Overridable Function Detach() As Object Implements IConnect.Detach
    Return Me.m_DataView
  End Function ' Detach

  Public Function AddNew() As Object
    ' Returns the framework's new DataRowView unwrapped; the row joins the table only when its
    ' edit is ended.
    Return Me.m_DataView.AddNew()
  End Function ' AddNew

  Public Property AllowEdit() As Boolean
    <Description("Gets or sets a value indicating whether edits are allowed.")> Get
      Return Me.m_DataView.AllowEdit
    End Get
    Set(ByVal Value As Boolean)
      Me.m_DataView.AllowEdit = Value
      ' AllowNew and ApplyDefaultSort call System.OnExit(Nothing) the same way after writing; the
      ' Sort setter does not.
      System.OnExit(Nothing)
    End Set
  End Property ' AllowEdit Get

  Public Property AllowNew() As Boolean
    <Description("")> Get
      Return Me.m_DataView.AllowNew
    End Get
    Set(ByVal Value As Boolean)
      Me.m_DataView.AllowNew = Value
      System.OnExit(Nothing)
    End Set
  End Property ' AllowNew Get

  Public Property ApplyDefaultSort() As Boolean
    <Description("Gets or sets a value indicating whether to use the default sort.")> Get
      Return Me.m_DataView.ApplyDefaultSort
    End Get
    Set(ByVal Value As Boolean)
      Me.m_DataView.ApplyDefaultSort = Value
      System.OnExit(Nothing)
    End Set
  End Property ' ApplyDefaultSort Get

  Public Sub BeginInit()
    ' Between BeginInit and EndInit the framework view holds back applying its settings, so
    ' several properties can be set before one refresh.
    Me.m_DataView.BeginInit()
  End Sub ' BeginInit

  Public ReadOnly Property Count() As Integer
    <Description("Gets the total number of objects in the collection.")> Get
      ' Counts the rows visible through the current filter and state, not every row in the table.
      Return Me.m_DataView.Count
    End Get
  End Property ' Count Get

  <ComVisible(False)> Public ReadOnly Property DataViewManager() As Global.System.Data.DataViewManager
    <Description("")> Get
      Return Me.m_DataView.DataViewManager
    End Get
  End Property ' DataViewManager Get

  Public Sub EndInit()
    Me.m_DataView.EndInit()
  End Sub ' EndInit

  Default Public Property Item(ByVal index As Integer) As Object
    <Description("Gets a row of data from a specified table.")> Get
      ' Returns the framework DataRowView as is, unlike Current, which unwraps the row and wraps
      ' it in a DataRow.
      Return Me.m_DataView.Item(index)
    End Get
    Set(ByVal Value As Object)
    End Set
  End Property ' Item Get

  Public Property Sort() As String
    <Description("")> Get
      Return Me.m_DataView.Sort
    End Get
    Set(ByVal Value As String)
      ' Takes the framework's sort text, such as "Name ASC, Age DESC"; an unknown column name
      ' makes the framework throw.
      Me.m_DataView.Sort = Value
    End Set
  End Property ' Sort Get

  Public Property Table() As DataTable
    <Description("Gets or sets the source DataTable.")> Get
      ' Builds a new wrapper around the source table on every read.
      Return New DataTable(Me.m_DataView.Table)
    End Get
    Set(ByVal Value As DataTable)
      ' A Nothing value makes Value.Detach() throw NullReferenceException before the view changes.
      Me.m_DataView.Table = DirectCast(Value.Detach(), Global.System.Data.DataTable)
    End Set
  End Property ' Table Get

  ''' <summary>
  ''' As in DataTableCollection, each GetEnumerator call returns a copy with its own state, so a
  ''' loop still running keeps its place.
  ''' </summary>
  <Description("Gets an enumerator for this DataView.")> Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
    Me.m_Enumerator = Me.m_DataView.GetEnumerator
    ' A copy of this object holds the new enumerator, so nested loops keep their own.
    Return MemberwiseClone()
  End Function ' GetEnumerator

  Public ReadOnly Property Current() As Object Implements Global.System.Collections.IEnumerator.Current
    Get
      ' The framework view yields DataRowView items; the underlying DataRow is taken from each one
      ' and wrapped.
      Return New DataRow(DirectCast(Me.m_Enumerator.Current, Global.System.Data.DataRowView).Row)
    End Get
  End Property

  <ComVisible(False)> Function MoveNext() As Boolean Implements Global.System.Collections.IEnumerator.MoveNext
    ' Moves through rows in the view's current sort order, with its filter applied.
    Return Me.m_Enumerator.MoveNext
  End Function ' MoveNext

  <ComVisible(False)> Sub Reset() Implements Global.System.Collections.IEnumerator.Reset
    Me.m_Enumerator.Reset()
  End Sub ' Reset

End Class ' DataView


''' <summary>
''' Since System.Collections.DictionaryEntry is a structure, this wrapper holds its own copy of the
''' pair, and Detach returns a boxed copy, so changes made through that object never reach the
''' wrapper.
''' </summary>
<Guid("32883715-333D-439E-B754-458D661D4F49"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Defines a dictionary key-and-value pair that can be set or retrieved.")> Public Class DictionaryEntry

  Private m_DictionaryEntry As Global.System.Collections.DictionaryEntry

  Public Sub New(Optional ByVal key As Object = Nothing, Optional ByVal value As Object = nothing)
    ' Gives the field a value at once, before Attach replaces it with the built entry.
    Me.m_DictionaryEntry = New Global.System.Collections.DictionaryEntry()
    Dim oEntry As New Global.System.Collections.DictionaryEntry()
    ' An unset key or value stays Nothing, the structure's default.
    If Not (key Is Nothing) Then
      oEntry.Key = key
    End If 
    If Not (Value Is nothing) Then
      oEntry.Value = Value
    End If
    Me.Attach(oEntry)
  End Sub  ' New

  Public Sub New(ByVal DictionaryEntry As Global.System.Collections.DictionaryEntry)
    Me.m_DictionaryEntry = New Global.System.Collections.DictionaryEntry()
    Me.Attach(DictionaryEntry)
  End Sub  ' New

  <ComVisible(False)> Public Function Attach(ByVal DictionaryEntry As Object)
    ' If maps a Nothing argument to an empty entry; CType then unboxes, so the field gets a copy
    ' of whatever entry was passed.
    Me.m_DictionaryEntry = CType(If(DictionaryEntry, New Global.System.Collections.DictionaryEntry), Global.System.Collections.DictionaryEntry)
  End Function ' Attach

  <ComVisible(False)> Public Function Detach() As Object
    Return Me.m_DictionaryEntry
  End Function

  Public Property Key() As Object
    <Description("Gets or sets the key in the key-and-value pair.")> Get
      Return Me.m_DictionaryEntry.Key
    End Get
    Set(ByVal Value As Object)
      ' Changes only this wrapper's copy; a dictionary the entry came from is not updated.
      Me.m_DictionaryEntry.Key = Value
    End Set
  End Property ' Key Get

  Public Property Value() As Object
    <Description("Gets or sets the value in the key-and-value pair.")> Get
      Return Me.m_DictionaryEntry.Value
    End Get
    Set(ByVal Value As Object)
      Me.m_DictionaryEntry.Value = Value
    End Set
  End Property ' Value Get

End Class ' DictionaryEntry


''' <summary>
''' ScrollableControl.DockPaddingEdges is a class, so the wrapper shares the control's own object
''' and each setter changes that control's padding directly.
''' </summary>
<Guid("B54B842A-897B-40f4-B561-84208F8BB468"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Determines the border padding for docked controls.")> Public Class DockPaddingEdges

  Private m_DockPaddingEdges As Global.System.Windows.Forms.ScrollableControl.DockPaddingEdges

  ''' <summary>
  ''' Leaves the field Nothing; Attach must be called before any property is used, or it throws
  ''' NullReferenceException.
  ''' </summary>
  Public Sub New()
  End Sub  ' New

  Public Sub New(ByVal DockPaddingEdges As Global.System.Windows.Forms.ScrollableControl.DockPaddingEdges)
    Me.m_DockPaddingEdges = DockPaddingEdges
  End Sub  ' New

  <ComVisible(False)> Function Attach(ByVal DockPaddingEdges As Object)
    Me.m_DockPaddingEdges = CType(DockPaddingEdges, Global.System.Windows.Forms.ScrollableControl.DockPaddingEdges)
  End Function      ' Attach

  <ComVisible(False)> Function Detach() As Object
    Return Me.m_DockPaddingEdges
  End Function      ' Detach

  Public Property All() As Integer
    <Description("Gets or sets the padding width for all edges of a docked control.")> Get
      Return Me.m_DockPaddingEdges.All
    End Get
    Set(ByVal Value As Integer)
      ' Setting All gives all four edges the same width, so Top, Bottom, Left and Right then read
      ' back that value.
      Me.m_DockPaddingEdges.All = Value
    End Set
  End Property ' All Get

  Public Property Bottom() As Integer
    <Description("Gets or sets the padding width for the bottom edge of a docked control.")> Get
      Return Me.m_DockPaddingEdges.Bottom
    End Get
    Set(ByVal Value As Integer)
      Me.m_DockPaddingEdges.Bottom = Value
    End Set
  End Property ' Bottom Get

  Public Property Left() As Integer
    <Description("Gets or sets the padding width for the left edge of a docked control.")> Get
      Return Me.m_DockPaddingEdges.Left
    End Get
    Set(ByVal Value As Integer)
      Me.m_DockPaddingEdges.Left = Value
    End Set
  End Property ' Left Get

  Public Property Right() As Integer
    <Description("Gets or sets the padding width for the right edge of a docked control.")> Get
      Return Me.m_DockPaddingEdges.Right
    End Get
    Set(ByVal Value As Integer)
      Me.m_DockPaddingEdges.Right = Value
    End Set
  End Property ' Right Get

  Public Property Top() As Integer
    <Description("Gets or sets the padding width for the top edge of a docked control.")> Get
      Return Me.m_DockPaddingEdges.Top
    End Get
    Set(ByVal Value As Integer)
      Me.m_DockPaddingEdges.Top = Value
    End Set
  End Property ' Top Get

End Class ' DockPaddingEdges


' System.Text Classes
<Guid("B84CCA93-96A9-4041-B617-CEF526C60253"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Represents a character encoding.")> Public Class Encoding
  ''' <summary>
  ''' Set only by the private constructor; Friend lets Convert read it from the source and target
  ''' encodings.
  ''' </summary>
  Friend oEncoding As Global.System.Text.Encoding

  ''' <summary>
  ''' An encoding obtained this way holds no inner encoding, so its byte methods throw; it serves
  ''' only to reach Default, UTF8 and the other encoding properties.
  ''' </summary>
  Public Sub New()
  End Sub

  Private Sub New(ByVal encoding As Global.System.Text.Encoding)
    Me.oEncoding = encoding
  End Sub

  Function GetBytes(ByVal sText As String) As Object()
     ' Example: "AB" with ASCII gives bytes 65 and 66, copied into a two-element Object array; an
     ' empty string gives an empty array, since the upper bound is -1.
     Dim Arr() As Byte = Me.oEncoding.GetBytes(sText)
     Dim I As Integer
     Dim OArr(Arr.Length - 1) As Object
     For I = 0 To Arr.Length - 1
       OArr(I) = Arr(I)
     Next
     Return OArr
  End Function ' GetBytes

  Function GetString(ByVal ByteArr() As Object) As String
    Dim I As Integer
    Dim Arr(ByteArr.Length - 1) As Byte
    For I = 0 To ByteArr.Length - 1
      ' Each element must convert to a Byte; a value outside 0 to 255 or one not numeric throws,
      ' and the call fails without decoding anything.
      Arr(I) = CType(ByteArr(I), Byte)
    Next
    Return Me.oEncoding.GetString(Arr)
  End Function ' GetString

  Function GetByteCount(ByVal sText As String) As Integer
    Return Me.oEncoding.GetByteCount(sText)
  End Function ' GetByteCount

  ''' <summary>
  ''' Ignores the instance's own encoding and uses only SrcEnc and DstEnc. Example: UTF-8 bytes 195,
  ''' 169 converted to Unicode give 233, 0, the little-endian UTF-16 form of the same character.
  ''' </summary>
  Function Convert(ByVal SrcEnc As Encoding, ByVal DstEnc As Encoding, ByVal ByteArr() As Object) As Object()
    Dim I As Integer
    Dim Arr(ByteArr.Length - 1) As Byte
    For I = 0 To ByteArr.Length - 1
      Arr(I) = CType(ByteArr(I), Byte)
    Next
    Dim RArr() As Byte = Global.System.Text.Encoding.Convert(SrcEnc.oEncoding, DstEnc.oEncoding, Arr)
    Dim OArr(RArr.Length - 1) As Object
    For I = 0 To RArr.Length - 1
      OArr(I) = RArr(I)
    Next
    Return OArr
  End Function ' Convert

  ''' <summary>
  ''' Like the properties below it, builds a new wrapper on every read, so two reads give distinct
  ''' objects over one framework encoding.
  ''' </summary>
  Public ReadOnly Property [Default]() As Encoding
    Get
      Return New Encoding(Global.System.Text.Encoding.Default)
    End Get
  End Property

  Public ReadOnly Property Unicode() As Encoding
    Get
      Return New Encoding(Global.System.Text.Encoding.Unicode)
    End Get
  End Property

  Public ReadOnly Property UTF8() As Encoding
    Get
      Return New Encoding(Global.System.Text.Encoding.UTF8)
    End Get
  End Property

  Public ReadOnly Property UTF7() As Encoding
    Get
      Return New Encoding(Global.System.Text.Encoding.UTF7)
    End Get
  End Property

  Public ReadOnly Property ASCII() As Encoding
    Get
      Return New Encoding(Global.System.Text.Encoding.ASCII)
    End Get
  End Property

  Public ReadOnly Property BigEndianUnicode() As Encoding
    Get
      Return New Encoding(Global.System.Text.Encoding.BigEndianUnicode)
    End Get
  End Property

  Public ReadOnly Property WindowsCodePage() As Integer
    Get
      ' Returns the Windows code page closest to this encoding, which can differ from the
      ' encoding's own code page.
      Return Me.oEncoding.WindowsCodePage
    End Get
  End Property ' WindowsCodePage Get

  Public ReadOnly Property BodyName() As String
    Get
      Return Me.oEncoding.BodyName
    End Get
  End Property ' BodyName Get

  Public ReadOnly Property HeaderName() As String
    Get
      Return Me.oEncoding.HeaderName
    End Get
  End Property ' HeaderName Get

  Public ReadOnly Property EncodingName() As String
    Get
      Return Me.oEncoding.EncodingName
    End Get
  End Property ' EncodingName Get

  Public ReadOnly Property WebName() As String
    Get
      Return Me.oEncoding.WebName
    End Get
  End Property ' WebName Get

End Class


<Guid("4FC45330-81BF-44E0-8829-8F960A9EC828"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Provides information about, and means to manipulate, the current environment and platform.")> Public Class Environment

  Public Sub New()
  End Sub

  public readonly Property CommandLine() As String
    <Description("Gets the command line for this process.")> Get
      ' Returns the full command line of the current process, including the program path.
      Return Global.System.Environment.CommandLine
    End Get
  End Property

  public readonly Property Version() as Version
    <Description("Gets a Version object that describes the major, minor, build, and revision numbers of the common language runtime.")> Get
      ' Describes the common language runtime version running the code, wrapped in a new Version
      ' object on each read.
      Return new Version(Global.System.Environment.Version)
    End Get
  End Property

End Class ' Environment
  
''' <summary>
''' Holds an event text and a sender that callers set and read; PreProcess and PostProcess return
''' True here and are Overridable so subclasses can change that.
''' </summary>
<Guid("E26A1CD6-47B2-4CB0-8CD6-49D09271B4BE"),ProgId(""),ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("EventArgs is the base class for classes containing event data.")> Public Class EventArgs

  Private m_EventString As String = ""
  Private m_Sender As Object = Nothing

  Public Sub New()
    ' Repeats the field initializers, so a new instance always starts with an empty string and no
    ' sender.
    m_EventString = ""
    m_Sender = Nothing
  End Sub ' New

  <ComVisible(false)> Public Property EventString() As String
    Get
      Return m_EventString
    End Get
    Set(Value as string)
      m_EventString = value
    End Set
    
  End Property ' EventString
  
  <ComVisible(false)> Overridable Function PreProcess() As Boolean  
      ' The base version does nothing and returns True.
      Return true
  End Function
  
  <ComVisible(false)> Overridable Function PostProcess() As Boolean
      Return true
  End Function

  <ComVisible(false)> Public Property Sender As Object
    Get
      Return m_Sender
    End Get
    Set(Value As Object)
      m_Sender = Value
    End Set
  End Property ' Sender 

End Class ' EventArgs

<Guid("7F517E6B-FA97-4ece-AED6-D0F4148AB209"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Provides static methods for the creation, copying, deletion, moving, and opening of files, and aids in the creation of FileStream objects.")> Public Class File

  ''' <summary>
  ''' Holds no state; each method opens a new framework stream and wraps it.
  ''' </summary>
  Public Sub New()
  End Sub ' New

  <Description("Opens an existing file for reading.")> public Function OpenRead(ByVal path as String) As FileStream
      ' Opens with read access and read sharing; a missing file makes the framework throw
      ' FileNotFoundException.
      return New FileStream(Global.System.IO.File.OpenRead(path))
  end Function ' OpenRead
    
  <Description("Opens an existing UTF-8 encoded text file for reading.")> public Function OpenText(ByVal path As String) As StreamReader
      ' Reads the file as UTF-8 and returns the reader wrapped in a new StreamReader.
      Return New StreamReader(Global.System.IO.File.OpenText(path))
  End Function ' OpenText

End Class ' File

<Guid("F2D1C4D9-D28F-4788-AA9A-61E63A8C1F04"), ProgId(""), ClassInterface(ClassInterfaceType.AutoDual)> _
<Description("Implements a FileStream that reads and or writes to a file.")> Public Class FileStream : Inherits Stream
  
  ''' <summary>
  ''' The framework stream that all members act on; both constructors set it before passing it to
  ''' Attach.
  ''' </summary>
  Friend thisStream As Global.System.IO.FileStream
  Public Sub New(ByVal stream As Global.System.IO.FileStream)
    thisStream = stream
    Me.Attach(thisStream)
  End Sub

  ''' <summary>
  ''' By default the file is opened for reading and writing, and other processes may only read it
  ''' while it is open.
  ''' </summary>
  Public Sub New(ByVal Path As String, ByVal FileOpenMode As FileMode, Optional FileAccessMode As FileAccess=FileAccess.ReadWrite, Optional FileShareMode As FileShare=FileShare.Read)
    thisStream = New Global.System.IO.FileStream(Path, FileOpenMode, FileAccessMode, FileShareMode)
    Me.Attach(thisStream)
  End Sub
    
  <Description("Closes the file and releases any resources associated with the current file stream.")> Public Overrides Sub Close()
    ' After Close, the other members act on a closed framework stream and throw
    ' ObjectDisposedException.
    thisStream.Close
  End Sub ' Close
  
  <Description("Clears all buffers for this stream and causes any buffered data to be written to the underlying device.")> Public Overrides Sub Flush()
      thisStream.Flush
  End Sub ' Flush

  <Description("Prevents other processes from changing the FileStream while permitting read access.")> Public Sub [Lock](ByVal position As Integer, ByVal [length] As Integer)
      ' Locks the byte range from position for length bytes; both Integer arguments widen to the
      ' framework's Long parameters.
      thisStream.Lock(position, [length])
  End Sub ' Lock

	<Description("Allows access by other processes to all or part of a file that was previously locked.")> Public Sub UnLock(ByVal position As Integer, ByVal [length] As Integer)
        thisStream.Unlock(position, [length])
  End Sub ' UnLock

  <Description("Reads a byte from the file and advances the read position one byte.")> Public Overrides Function ReadByte() As Integer
    Return thisStream.ReadByte
  End Function ' ReadByte
    
  <Description("Writes a byte to the current position in the file stream.")> Public Overrides Sub WriteByte (ByVal val As Byte)
    thisStream.WriteByte(val)
  End Sub ' WriteBYte

  <Description("Sets the current position of this stream to the given value.")> Public Overrides Function Seek(ByVal offset As Integer, ByVal origin As SeekOrigin) As Integer
    ' The new position comes back as a Long and narrows to Integer.
    Return thisStream.Seek(offset, origin)
  End Function ' Seek

  <Description("Sets the length of this stream to the given value.")> Public Overrides Sub SetLength(ByVal val As Integer)
      thisStream.SetLength(val)
  End Sub ' SetLength

  <Description("Reads a block of bytes from the stream.")> public Function Read(ByVal offSet As Integer, ByVal Count As Integer) As Object()
    ' The buffer holds offSet + Count bytes and the file data goes in from index offSet. Example:
    ' offSet 2 and Count 4 with only 3 bytes left fill Arr(2) to Arr(4), and the result has 5
    ' slots, with slots 0 and 1 left Nothing.
    Dim Arr(Count + offSet - 1) As Byte
    ' N can be less than Count near the end of the file, and 0 at the end, which gives an array of
    ' offSet slots all left Nothing.
    Dim N As Integer = thisStream.Read(Arr, offSet, Count)
    Dim OutArr(N + offSet - 1) As Object
    Dim I As Integer
  
    ' Copies only the N bytes actually read, keeping them at the same indices as in the buffer.
    For I = offSet To N + offSet - 1
      OutArr(I)= Arr(I)
    Next
    Return OutArr
  End Function ' Read

  <Description("Writes a block of bytes to this stream.")> Public Overrides Sub Write(ByVal WriteArr() As Object, ByVal offSet As Integer, ByVal Count As Integer)
    ' Example: offSet 3 and Count 2 take WriteArr(3) and WriteArr(4) into Arr(0) and Arr(1); CByte
    ' throws on values outside 0 to 255 before anything is written.
    Dim Arr(Count - 1) As Byte
    Dim I As Integer
    For I = 0 To Count - 1
      Arr(I) = CByte(WriteArr(I + offSet))
    Next
    ' Writes the whole packed buffer at the stream's current position.
    thisStream.Write(Arr, 0, Count)
  End Sub

  Public Overrides ReadOnly Property CanRead() As Boolean
    <Description("Gets a value indicating whether the current stream supports reading.")> Get
      Return thisStream.CanRead
    End Get
  End Property ' CanRead
  
  Public Overrides ReadOnly Property CanSeek() As Boolean
    <Description("Gets a value indicating whether the current stream supports seeking.")> Get
      Return thisStream.CanSeek
    End Get
  End Property ' CanSeek

  Public Overrides ReadOnly Property CanWrite() As Boolean
    <Description("Gets a value indicating whether the current stream supports writing.")> Get
      Return thisStream.CanWrite
    End Get
  End Property ' CanWrite

  public readonly Property Handle As IntPtr
    <Description("Gets the operating system file handle for the file that the current FileStream object encapsulates.")> Get
      Return thisStream.Handle
    End Get
  End Property ' Handle 

  public readonly Property IsAsync As Boolean
    <Description("Gets a value indicating whether the FileStream was opened asynchronously or synchronously.")> Get
      Return thisStream.IsAsync
    End Get
  End Property ' IsAsync

  Public Overrides ReadOnly Property Length() As Integer
    <Description("Gets the length in bytes of the stream.")> Get
      ' CInt of the Long length throws OverflowException for files of 2,147,483,648 bytes or more;
      ' Position does the same.
      Return CInt(thisStream.Length)
    End Get
  End Property ' Length

  Public ReadOnly Property Name As String
    <Description("Gets the name of the FileStream that was passed to the constructor.")> Get
        ' Returns the full path the framework stored when opening, not the path exactly as passed
        ' in.
        Return thisStream.Name
    End Get
  End Property ' Name
  
  Public Overrides Property Position() As Integer
    <Description("Gets the current position of this stream.")> Get
      Return CInt(thisStream.Position)
    End Get
    <Description("Sets the current position of this stream.")> Set(ByVal Value As Integer)
      ' Setting a position past the end is allowed; the next write extends the file to reach it.
      thisStream.Position = Value
    End Set
  End Property ' Position

End Class ' FileStream
