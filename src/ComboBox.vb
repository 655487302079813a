' Presents a Windows combo box to scripts, forwarding its style, sizing, selection and item
' properties to a native ComboBoxEx. The constructor links both directions: the native control
' keeps a reference to this wrapper, and the wrapper keeps the native control both here and in the
' ListControl base. When the native selection changes, the handler does not run the script stored
' in SelectedIndexChanged at once; it queues it on the message queue. ComboBoxEx is the native
' subclass that carries the back-reference, so code holding only the framework control can reach
' its wrapper through IConnect.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Guid("1BF6AB30-937A-44DF-9467-2EB61F013C18"), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 ProgID(""), _
 Description("Represents a Windows combo box control.")> _
Public Class ComboBox
    Inherits ListControl
    
    Public Sub New()
        ' Attaching Me first lets code that holds only the native control, such as an
        ' ActiveControl lookup, map it back to this wrapper through IConnect.Detach.
        Dim nativeComboBox As New ComboBoxEx
        nativeComboBox.Attach(Me)
        Attach(nativeComboBox)
    End Sub

    ''' <summary>
    ''' This is Shadows rather than Overrides, so a call made through a ListControl reference runs
    ''' only the base Attach and leaves m_ComboBox unset.
    ''' </summary>
    <ComVisible(False)> _
    Public Shadows Function Attach(ByVal ComboBox as Object) as Object
        ' The base gets the same control so inherited ListControl members act on it. Storing it in
        ' the WithEvents field then hooks OnSelectedIndexChanged.
        mybase.Attach(ComboBox)
        m_ComboBox = CType(ComboBox, ComboBoxEx)
    End Function

    <ComVisible(False)> _
    Public Shadows Function Detach() as Object
        Return m_ComboBox
    End Function

    Public Property DropDownStyle() As ComboBoxStyle
        <Description("Gets or sets a value specifying the style of the combo box.")> _
        Get
            Return m_ComboBox.DropDownStyle
        End Get
        Set(ByVal Value As ComboBoxStyle)
            m_ComboBox.DropDownStyle = Value
        End Set
    End Property

    Public Property DropDownWidth() As Integer
        <Description("Gets or sets the width of the of the drop-down portion of a combo box.")> _
        Get
            Return m_ComboBox.DropDownWidth
        End Get
        Set(ByVal Value As Integer)
            m_ComboBox.DropDownWidth = Value
        End Set
    End Property

    Public Property IntegralHeight() As Boolean
        <Description("Gets or sets a value indicating whether the control should resize to avoi" & _
                     "d showing partial items.")> _
        Get
            Return m_ComboBox.IntegralHeight
        End Get
        Set(ByVal Value As Boolean)
            m_ComboBox.IntegralHeight = Value
        End Set
    End Property

    Public Property ItemHeight() As Integer
        <Description("Gets or sets the height of an item in the combo box.")> _
        Get
            Return m_ComboBox.ItemHeight
        End Get
        Set(ByVal Value As Integer)
            m_ComboBox.ItemHeight = Value
        End Set
    End Property

    <ComVisible(True)> _
    Public ReadOnly Property Items() As ComboBoxObjectCollection
        <Description("Gets an object representing the collection of the items contained in this " & _
                     "ComboBox.")> _
        Get
            ' A new wrapper is built on every read, so two reads give distinct objects over the
            ' same native item list.
            return New ComboBoxObjectCollection(m_ComboBox.Items)
        End Get
    End Property

    Public Property MaxDropDownItems() As Integer
        <Description("Gets or sets the maximum number of items to be shown in the drop-down port" & _
                     "ion of the ComboBox.")> _
        Get
            Return m_ComboBox.MaxDropDownItems
        End Get
        Set(ByVal Value As Integer)
            m_ComboBox.MaxDropDownItems = Value
        End Set
    End Property

    Public Property MaxLength() As Integer
        <Description("Gets or sets the maximum number of characters allowed in the editable port" & _
                     "ion of a combo box.")> _
        Get
            Return m_ComboBox.MaxLength
        End Get
        Set(ByVal Value As Integer)
            m_ComboBox.MaxLength = Value
        End Set
    End Property

    <Description("Replaces the current selection in the text box with the contents of the C" & _
                 "lipboard.")> _
    Public Sub Paste()
        Dim clip As Global.System.Windows.Forms.IDataObject = Global.System.Windows.Forms.Clipboard.GetDataObject()
        ' Only text on the clipboard is used, and it replaces the selected text. Other clipboard
        ' formats leave the text unchanged.
        If (clip.GetDataPresent(Global.System.Windows.Forms.DataFormats.Text)) Then _
            m_ComboBox.SelectedText = CType(clip.GetData(Global.System.Windows.Forms.DataFormats.Text), String)
        ' System.OnExit is called with Nothing after the paste, whether or not text was found on
        ' the clipboard.
        System.OnExit(Nothing)
    End Sub

    Public Overridable ReadOnly Property PreferredHeight() As Integer
        <Description("Gets the preferred height of the ComboBox.")> _
        Get
            Return m_ComboBox.PreferredHeight
        End Get
    End Property

    Public Property SelectedIndex() As Integer
        <Description("Gets or sets the index specifying the currently selected item.")> _
        Get
            Return m_ComboBox.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            m_ComboBox.SelectedIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds script text, not a delegate. An empty string, the initial value, means the selection
    ''' change queues no event.
    ''' </summary>
    Public Property SelectedIndexChanged() As String
        <Description("Gets or sets the code to execute when the SelectedIndex property has chan" & _
                     "ged.")> _
        Get
            return m_SelectedIndexChanged
        End Get
        Set(ByVal Value As String)
            m_SelectedIndexChanged = Value
        End Set
    End Property

    Public Property SelectedText() As String
        <Description("Gets or sets the text that is selected in the editable portion of a Combo" & _
                     "Box.")> _
        Get
            Return m_ComboBox.SelectedText
        End Get
        Set(ByVal Value As String)
            m_ComboBox.SelectedText = Value
        End Set
    End Property

    Public Property SelectionLength() As Integer
        <Description("Gets or sets the number of characters selected in the editable portion of " & _
                     "the combo box.")> _
        Get
            Return m_ComboBox.SelectionLength
        End Get
        Set(ByVal Value As Integer)
            m_ComboBox.SelectionLength = Value
        End Set
    End Property

    Public Property SelectionStart() As Integer
        <Description("Gets or sets the starting index of text selected in the combo box.")> _
        Get
            Return m_ComboBox.SelectionStart
        End Get
        Set(ByVal Value As Integer)
            m_ComboBox.SelectionStart = Value
        End Set
    End Property

    Public Property Sorted() As Boolean
        <Description("Gets or sets a value indicating whether the items in the combo box are so" & _
                     "rted.")> _
        Get
            Return m_ComboBox.Sorted
        End Get
        Set(ByVal Value As Boolean)
            m_ComboBox.Sorted = Value
        End Set
    End Property

    <ComVisible(False)> _
    Public Sub OnSelectedIndexChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_ComboBox.SelectedIndexChanged
        If m_SelectedIndexChanged.Length <> 0 Then
            ' The event carries this wrapper as sender, not the native control, along with the
            ' stored script text. Whatever reads the queue therefore sees the scripting object and
            ' the script to run.
            Dim ea As New Kixforms.EventArgs
            ea.Sender = Me
            ea.EventString = m_SelectedIndexChanged
            System.MessageQueue.Add(ea)
        End If
    End Sub

    ''' <summary>
    ''' WithEvents makes each assignment to this field move the Handles subscription of
    ''' OnSelectedIndexChanged to the newly assigned control.
    ''' </summary>
    Dim WithEvents m_ComboBox as ComboBoxEx

    Private m_SelectedIndexChanged as String = ""

End Class

''' <summary>
''' Native combo box that remembers its scripting wrapper. Unlike the wrapper classes, its Detach
''' returns that wrapper rather than a framework object. This is how lookups elsewhere get from a
''' native control back to its wrapper.
''' </summary>
<ComVisible(False)> _
Public Class ComboBoxEx
    Inherits Global.System.Windows.Forms.ComboBox
    Implements Global.IConnect

    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function

    Public Function Detach() As Object Implements Global.IConnect.Detach
		Return m_Object
    End Function
  
    Dim m_Object as Object

End Class
