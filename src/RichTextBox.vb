' Wraps the Windows Forms rich text box for script use. Most members are forwarded to the inner
' RichTextBoxEx, with conversion between the project's Point, Color and Font wrappers and their
' System.Drawing counterparts. Selection background color has no managed member here, so it is
' read and written by sending character-format messages straight to the control's window with a
' CHARFORMAT2 structure. Redraw is switched off and on with WM_SETREDRAW for batched edits. Link
' clicks and selection changes become queued script events when their script strings are
' non-empty.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisible(False)> Public Class RichTextBoxEx
    Inherits Global.System.Windows.Forms.RichTextBox
    Implements Global.IConnect

    ''' <summary>
    ''' Back-reference to the outer RichTextBox, set through Attach and returned by Detach.
    ''' </summary>
    Private m_Object As Object

    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_Object
    End Function

End Class

<Description("Represents a Windows rich text box control."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    Guid("51BDB8C7-E8B6-4cd2-9999-48CF80047431")> _
Public Class RichTextBox
    Inherits TextBoxBase

    Friend WithEvents m_RichTextBox As RichTextBoxEx
    Private m_LinkClicked As String = ""
    Private m_SelectionChanged As String = ""
    ''' <summary>
    ''' Set by LinkClickedEventArgs.PreProcess when DoEvents hands out the queued click.
    ''' OnLinkClicked does not fill it; the link text travels in the queued args.
    ''' </summary>
    Private m_LinkClickedEventArgs As LinkClickedEventArgs = Nothing

    ''' <summary>
    ''' Mask bit telling the control that only the back color field of the format structure is
    ''' meaningful.
    ''' </summary>
    Private Const CFM_BACKCOLOR As Int32 = &H4000000
    Private Const WM_USER As Int32 = &H400
    Private Const WM_SETREDRAW As Int32 = &HB
    ''' <summary>
    ''' Message numbers are offsets from WM_USER: 0x400 + 58 = 0x43A gets the character format and
    ''' 0x400 + 68 = 0x444 sets it.
    ''' </summary>
    Private Const EM_GETCHARFORMAT As Int32 = WM_USER + 58
    Private Const EM_SETCHARFORMAT As Int32 = WM_USER + 68
    ''' <summary>
    ''' Passed as wParam so the format messages act on the current selection rather than on the
    ''' default format.
    ''' </summary>
    Private Const SCF_SELECTION As Int64 = &H1

    ''' <summary>
    ''' Field order and sizes follow the Win32 CHARFORMAT2 layout. The control reads cbSize to tell
    ''' which structure version it received, and the face name is marshalled inline as a fixed
    ''' 32-character buffer.
    ''' </summary>
    Private Structure CharFormat2
        Dim cbSize As Int32
        Dim dwMask As Int32
        Dim dwEffects As Int32
        Dim yHeight As Int32
        Dim yOffset As Int32
        Dim crTextColor As Int32
        Dim bCharSet As Byte
        Dim bPitchAndFamily As Byte
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=32)> _
        Dim szFaceName As String
        Dim wWeight As Int16
        Dim sSpacing As Int16
        Dim crBackColor As Int32
        Dim lcid As Int32
        Dim dwReserved As Int32
        Dim sStyle As Int16
        Dim wKerning As Int16
        Dim bUnderlineType As Byte
        Dim bAnimation As Byte
        Dim bRevAuthor As Byte
        Dim bReserved1 As Byte
    End Structure

    ''' <summary>
    ''' ByRef lets the control write the requested format back into the caller's structure during
    ''' EM_GETCHARFORMAT.
    ''' </summary>
    <DllImport("user32", EntryPoint:="SendMessageA", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
                                        ByVal Msg As Int32, _
                                        ByVal wParam As Int32, _
                                        ByRef lParam As RichTextBox.CharFormat2) As Boolean
    End Function

    ''' <summary>
    ''' Integer-parameter form used for WM_SETREDRAW, where lParam is unused and passed as zero.
    ''' </summary>
    <DllImport("user32", EntryPoint:="SendMessageA", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
                                          ByVal Msg As Int32, _
                                          ByVal wParam As Int32, _
                                          ByVal lParam As Int32) As Boolean
    End Function

    Public Sub New()
        MyBase.New()
        Me.Attach(New RichTextBoxEx())
    End Sub

    ''' <summary>
    ''' Assigning the WithEvents field hooks OnLinkClicked and OnSelectionChanged to the new
    ''' control. The back-reference is set before the base class adopts the control.
    ''' </summary>
    <ComVisible(False)>Public Function Attach(ByVal RichTextBox As Object) As Object
        Me.m_RichTextBox = RichTextBox
        Me.m_RichTextBox.Attach(Me)
        MyBase.Attach(Me.m_RichTextBox)
    End Function

    <ComVisible(False)>Public Function Detach() As Object
        Return Me.m_RichTextBox
    End Function

    <Description("Gets or sets a value indicating whether automatic word selection is enabled.")> _
    Public Property AutoWordSelection() As Boolean
        Get
            Return Me.m_RichTextBox.AutoWordSelection
        End Get
        Set(ByVal value As Boolean)
            Me.m_RichTextBox.AutoWordSelection = value
        End Set
    End Property

    <Description("Prevents the control from drawing until the EndUpdate method is called.")> _
    Public Overrides Sub BeginUpdate()
        ' A wParam of 0 stops the control from repainting while many edits are made. Reading
        ' Handle creates the window if it does not exist yet.
        SendMessage(Me.m_RichTextBox.Handle, WM_SETREDRAW, 0, 0)
        System.OnExit(Nothing)
    End Sub

    <Description("Resumes drawing of the tree view control after drawing is suspended by the BeginUpdate method.")> _
    Public Overrides Sub EndUpdate()
        ' Any nonzero wParam turns redraw back on, but that alone does not repaint, so Invalidate
        ' forces the edits made while drawing was suspended onto the screen.
        SendMessage(Me.m_RichTextBox.Handle, WM_SETREDRAW, -1, 0)
        Me.m_RichTextBox.Invalidate()
        System.OnExit(Nothing)
    End Sub

    <Description("")> _
    Public Function GetCharIndexFromPosition(ByVal pt As Point) As Integer
        ' Detach is late-bound and must yield a System.Drawing.Point in client coordinates; a
        ' point past the text gives the index of the nearest character.
        Return Me.m_RichTextBox.GetCharIndexFromPosition(pt.Detach)
    End Function

    <Description("Gets or sets the indentation used in the RichTextBox control when the bullet style is applied to the text.")> _
    Public Property BulletIndent() As Integer
        Get
            Return Me.m_RichTextBox.BulletIndent
        End Get
        Set(ByVal value As Integer)
            Me.m_RichTextBox.BulletIndent = value
        End Set
    End Property

    <Description("Determines whether you can paste information from the Clipboard in the specified data format.")> _
    Public Function CanPaste() As Boolean
        ' Checks only the plain text clipboard format, so content offered only in other formats
        ' reports False.
        Return Me.m_RichTextBox.CanPaste(Global.System.Windows.Forms.DataFormats.GetFormat(Global.System.Windows.Forms.DataFormats.Text))
    End Function

    <Description("Gets a value indicating whether there are actions that have occurred within the RichTextBox that can be reapplied.")> _
    Public ReadOnly Property CanRedo() As Boolean
        Get
            Return Me.m_RichTextBox.CanRedo
        End Get
    End Property

    <Description("Gets or sets a value indicating whether or not the RichTextBox will automatically format a Uniform Resource Locator (URL) when it is typed into the control.")> _
    Public Property DetectUrls() As Boolean
        Get
            Return Me.m_RichTextBox.DetectUrls
        End Get
        Set(ByVal value As Boolean)
            Me.m_RichTextBox.DetectUrls = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the index of the first match at or after start, or -1 when there is none. An options
    ''' value of 0 is RichTextBoxFinds.None, which searches without matching case.
    ''' </summary>
    <Description("Searches the text in a RichTextBox control for a string.")> _
    Public Function Find(ByVal [str] As String, Optional ByVal start As Int32 = 0, Optional ByVal options As Global.System.Windows.Forms.RichTextBoxFinds = 0) As Int32
        Return Me.m_RichTextBox.Find([str], start, options)
    End Function

    <Description("Gets the line number from the specified character position within the text of the RichTextBox control.")> _
    Public Function GetLineFromCharIndex(ByVal index As Int32) As Int32
        ' Both the index and the returned line number are zero-based.
        Return Me.m_RichTextBox.GetLineFromCharIndex(index)
    End Function

    <Description("Gets or sets the code to execute when the user clicks on a link within the text of the control.")> _
    Public Property LinkClicked() As String
        Get
            Return m_LinkClicked
        End Get
        Set(ByVal Value As String)
            m_LinkClicked = Value
        End Set
    End Property

    <Description("Gets data for the LinkClicked event.")> _
    Public Property LinkClickedEventArgs() As LinkClickedEventArgs
        Get
            Return m_LinkClickedEventArgs
        End Get
        Set(ByVal value As LinkClickedEventArgs)
            m_LinkClickedEventArgs = value
        End Set
    End Property

    <Description("Loads a specific type of file into the RichTextBox control.")> _
    Public Sub LoadFile(ByVal path As String, Optional ByVal fileType As Global.System.Windows.Forms.RichTextBoxStreamType = Global.System.Windows.Forms.RichTextBoxStreamType.RichText)
        ' With the default RichText type, a file that is not valid RTF makes LoadFile throw, so
        ' plain files need PlainText.
        Me.m_RichTextBox.LoadFile(path, fileType)
    End Sub

    <Description("Reapplies the last operation that was undone in the control.")> _
    Public Sub Redo()
        Me.m_RichTextBox.Redo()
        System.OnExit(Nothing)
    End Sub

    <Description("Gets or sets the size of a single line of text within the RichTextBox control.")> _
    Public Property RightMargin() As Integer
        Get
            Return Me.m_RichTextBox.RightMargin
        End Get
        Set(ByVal value As Integer)
            Me.m_RichTextBox.RightMargin = value
        End Set
    End Property

    <Description("Gets or sets the text of the RichTextBox control, including all Rich Text Format (RTF) codes.")> _
    Public Property Rtf() As String
        Get
            Return Me.m_RichTextBox.Rtf
        End Get
        Set(ByVal value As String)
            Me.m_RichTextBox.Rtf = value
        End Set
    End Property

    <Description("Saves the contents of the RichTextBox to a specific type of file.")> _
    Public Sub SaveFile(ByVal path As String, Optional ByVal fileType As Global.System.Windows.Forms.RichTextBoxStreamType = Global.System.Windows.Forms.RichTextBoxStreamType.RichText)
        ' Saves as RTF unless another stream type is given.
        Me.m_RichTextBox.SaveFile(path, fileType)
    End Sub

    <Description("Gets or sets the type of scroll bars to display in the RichTextBox control.")> _
    Public Property ScrollBars() As Global.System.Windows.Forms.ScrollBars
        Get
            Return Me.m_RichTextBox.ScrollBars
        End Get
        Set(ByVal value As Global.System.Windows.Forms.ScrollBars)
            Me.m_RichTextBox.ScrollBars = value
        End Set
    End Property

    <Description(""), ComVisible(False)>Public Property SelectionBackColor() As Color
        Get
            ' Reading Handle creates the window if needed, so this works before the control is
            ' shown.
            Dim hWnd As IntPtr = Me.m_RichTextBox.Handle
            Dim cFormat As New RichTextBox.CharFormat2()
            cFormat.dwMask = RichTextBox.CFM_BACKCOLOR
            cFormat.cbSize = Marshal.SizeOf(cFormat)
            ' On return, crBackColor holds the selection's background as an OLE color, which
            ' FromOle turns back into a Color.
            Call SendMessage(hWnd, RichTextBox.EM_GETCHARFORMAT, RichTextBox.SCF_SELECTION, cFormat)
            Return New Color(Global.System.Drawing.ColorTranslator.FromOle(cFormat.crBackColor))
        End Get
        Set(ByVal value As Color)
            Dim hWnd As IntPtr = Me.m_RichTextBox.Handle
            Dim cFormat As New RichTextBox.CharFormat2()
            ' ToOle packs the color with blue, green and red bytes from high to low, so pure red
            ' becomes 255 (0x0000FF).
            cFormat.crBackColor = Global.System.Drawing.ColorTranslator.ToOle(value.Detach)
            ' Only the back color mask bit is set, so the other zero-filled fields leave the
            ' selection's font, size and text color unchanged.
            cFormat.dwMask = RichTextBox.CFM_BACKCOLOR
            cFormat.cbSize = Marshal.SizeOf(cFormat)
            Call SendMessage(hWnd, RichTextBox.EM_SETCHARFORMAT, RichTextBox.SCF_SELECTION, cFormat)
        End Set
    End Property

    <Description("")> _
    Public Property SelectionChanged() As String
        Get
            Return m_SelectionChanged
        End Get
        Set(ByVal value As String)
            m_SelectionChanged = value
        End Set
    End Property

    <Description("")> _
    Public Property SelectionColor() As Color
        Get
            Return New Color(Me.m_RichTextBox.SelectionColor)
        End Get
        Set(ByVal value As Color)
            ' Detach is late-bound and must yield a System.Drawing.Color.
            Me.m_RichTextBox.SelectionColor = value.Detach
        End Set
    End Property

    <Description("Gets or sets the font of the current text selection or insertion point.")> _
    Public Property SelectionFont() As Font
        Get
            ' The control reports Nothing when the selection spans several fonts, and that value
            ' reaches the Font wrapper as is.
            Return New Font(Me.m_RichTextBox.SelectionFont)
        End Get
        Set(ByVal value As Font)
            ' Applies to the selection or insertion point, not to the whole text.
            Me.m_RichTextBox.SelectionFont = value.Detach
        End Set
    End Property

    <Description("Gets or sets the distance in pixels between the left edge of the RichTextBox and the left edge of the current text selection or text added after the insertion point.")> _
    Public Property SelectionIndent() As Integer
        Get
            Return Me.m_RichTextBox.SelectionIndent
        End Get
        Set(ByVal value As Integer)
            Me.m_RichTextBox.SelectionIndent = value
        End Set
    End Property

    <Description("Gets or sets the absolute tab stop positions in a RichTextBox control.")> _
    Public Property SelectionTabs() As Int32()
        Get
            ' Values are tab positions in pixels from the control's left edge.
            Return Me.m_RichTextBox.SelectionTabs
        End Get
        Set(ByVal value As Int32())
            Me.m_RichTextBox.SelectionTabs = value
        End Set
    End Property

    <Description("Gets or sets the current zoom level of the RichTextBox.")> _
    Public Property ZoomFactor() As Single
        Get
            Return Me.m_RichTextBox.ZoomFactor
        End Get
        Set(ByVal value As Single)
            Me.m_RichTextBox.ZoomFactor = value
        End Set
    End Property

    <ComVisible(False)>Public Sub OnLinkClicked(ByVal sender As Object, ByVal e As Global.System.Windows.Forms.LinkClickedEventArgs) Handles m_RichTextBox.LinkClicked
        ' A nonzero Length converts to True; with no script set, the click is ignored.
        If m_LinkClicked.Length Then
            ' Of the Windows Forms args, only the link text is copied, and those args are not
            ' kept.
            Dim ea As New LinkClickedEventArgs()
            ea.LinkText = e.LinkText
            ea.Sender = Me
            ea.EventString = m_LinkClicked
            System.MessageQueue.Add(ea)
        End If
    End Sub

    ''' <summary>
    ''' SelectionChanged fires on every caret move as well as on selections, so a non-empty script
    ''' can queue many events while the user types.
    ''' </summary>
    <ComVisible(False)>Public Sub OnSelectionChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_RichTextBox.SelectionChanged
        If m_SelectionChanged.Length Then
            Dim ea As New EventArgs()
            ea.Sender = Me
            ea.EventString = m_SelectionChanged
            System.MessageQueue.Add(ea)
        End If
    End Sub

End Class
