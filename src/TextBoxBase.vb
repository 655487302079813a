Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Shared base for TextBox and RichTextBox. The parameterless constructor attaches nothing, so
''' derived classes pass their native control through Attach.
''' </summary>
<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("C3B81F5E-2D47-4A96-8F0C-6E19A7D4B352"), Description("Implements the basic functionality required by text controls.")> Public Class TextBoxBase
  Inherits Control
  ''' <summary>
  ''' Set only by Attach. Every member below goes through it, so any use before Attach throws
  ''' NullReferenceException.
  ''' </summary>
  Private m_TextBoxBase As Global.System.Windows.Forms.TextBoxBase
  ''' <summary>
  ''' The field is stored before calling the base so both layers refer to the same native control.
  ''' </summary>
  <ComVisible(False)> Public Function Attach(ByVal TextBoxBase As Object)
    ' The parameter is typed Object, so this assignment converts late-bound, and an argument that
    ' is not a framework TextBoxBase throws InvalidCastException here before the base is touched.
    m_TextBoxBase = TextBoxBase
    MyBase.Attach(m_TextBoxBase)
  End Function
  <Description("Appends text to the current text of a text box.")> Public Sub AppendText(ByVal text As String)
    m_TextBoxBase.AppendText(text)
    ' Of the members here, only AppendText, Clear, Undo and the Multiline setter call OnExit after
    ' their change. The other setters and the clipboard calls do not.
    OnExit(Nothing)
  End Sub
  Public ReadOnly Property CanUndo() As Boolean
    <Description("Gets a value indicating whether the user can undo the previous operation in a text box control.")> Get
      Return m_TextBoxBase.CanUndo
    End Get
  End Property
  <Description("Clears all text from the text box control.")> Public Sub Clear()
    m_TextBoxBase.Clear()
    OnExit(Nothing)
  End Sub
  <Description("Copies the current selection in the text box to the Clipboard.")> Public Sub Copy()
    m_TextBoxBase.Copy()
  End Sub
  <Description("Moves the current selection in the text box to the Clipboard.")> Public Sub Cut()
    m_TextBoxBase.Cut()
  End Sub
  Public Property MaxLength() As Integer
    <Description("Gets or sets the maximum number of characters the user can type or paste into the text box control.")> Get
      Return m_TextBoxBase.MaxLength
    End Get
    Set(ByVal Value As Integer)
      ' The limit applies to typing and pasting only. Text assigned from code is not cut, and 0
      ' lifts the limit to the framework maximum.
      m_TextBoxBase.MaxLength = Value
    End Set
  End Property
  Public Property Multiline() As Boolean
    <Description("Gets or sets a value indicating whether this is a multiline text box control.")> Get
      Return m_TextBoxBase.Multiline
    End Get
    Set(ByVal Value As Boolean)
      m_TextBoxBase.Multiline = Value
      OnExit(Nothing)
    End Set
  End Property
  <Description("Replaces the current selection in the text box with the contents of the Clipboard.")> Public Sub Paste()
    m_TextBoxBase.Paste()
  End Sub
  Public Property [ReadOnly]() As Boolean
    <Description("Gets or sets a value indicating whether text in the text box is read-only.")> Get
      Return m_TextBoxBase.ReadOnly
    End Get
    Set(ByVal Value As Boolean)
      m_TextBoxBase.ReadOnly = Value
    End Set
  End Property
  Public Property SelectedText() As String
    <Description("Gets or sets a value indicating the currently selected text in the control.")> Get
      Return m_TextBoxBase.SelectedText
    End Get
    Set(ByVal Value As String)
      ' Writing replaces the range SelectionStart to SelectionStart plus SelectionLength. With
      ' start 6 and length 4 over "first line", writing "row" gives "first row".
      m_TextBoxBase.SelectedText = Value
    End Set
  End Property
  Public Property SelectionLength() As Integer
    <Description("Gets or sets the number of characters selected in the text box.")> Get
      Return m_TextBoxBase.SelectionLength
    End Get
    Set(ByVal Value As Integer)
      ' The framework throws ArgumentOutOfRangeException for a negative value. SelectionStart
      ' below has the same rule.
      m_TextBoxBase.SelectionLength = Value
    End Set
  End Property
  Public Property SelectionStart() As Integer
    <Description("Gets or sets the starting point of text selected in the text box.")> Get
      Return m_TextBoxBase.SelectionStart
    End Get
    Set(ByVal Value As Integer)
      m_TextBoxBase.SelectionStart = Value
    End Set
  End Property
  <Description("Selects all text in the text box.")> Public Sub SelectAll()
    m_TextBoxBase.SelectAll()
  End Sub
  <Description("Undoes the last edit operation in the text box.")> Public Sub Undo()
    ' Does nothing when there is no edit to undo, so CanUndo tells a script whether the call will
    ' change anything.
    m_TextBoxBase.Undo()
    OnExit(Nothing)
  End Sub
  Public Property WordWrap() As Boolean
    <Description("Indicates whether a multiline text box control automatically wraps words to the beginning of the next line when necessary.")> Get
      Return m_TextBoxBase.WordWrap
    End Get
    Set(ByVal Value As Boolean)
      ' Has effect only while Multiline is true.
      m_TextBoxBase.WordWrap = Value
    End Set
  End Property
End Class
