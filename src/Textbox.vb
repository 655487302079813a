' Wraps a Windows Forms text box subclass for COM script clients. The constructor creates a
' TextBoxEx, and Attach stores it, gives it a back-reference to this wrapper, and hands it to
' TextBoxBase. The four properties here forward to the inner control; shared text box members come
' from the base class.
Imports System.Runtime.InteropServices '' Used for COM
Imports System.ComponentModel '' Used for Description function

Imports System.Windows.Forms

''' <summary>
''' Represents a Windows text box control.
''' </summary>
<Description("Represents a Windows text box control."), _
Guid("10CFC74D-7689-46d4-9F38-6BC4A6F787DF"), _
ClassInterface(ClassInterfaceType.AutoDual), _
ProgId("")> _
Public Class TextBox
    Inherits TextBoxBase

    Private m_TextBox As TextBoxEx

    ''' <summary>
    ''' Attach runs before any property is used, so the field is never Nothing once construction
    ''' finishes.
    ''' </summary>
    Sub New()
        Attach(New TextBoxEx)
    End Sub

    <ComVisible(False)> _
    Overloads Function Attach(ByVal TextBox As Object) As Object
        ' Implicit conversion from Object, so an argument that is not a TextBoxEx fails at run
        ' time.
        m_TextBox = TextBox
        ' The back-reference is set before the base class sees the control, so code reaching the
        ' control through the base can already find the wrapper.
        m_TextBox.Attach(Me)
        MyBase.Attach(m_TextBox)
    End Function


    <ComVisible(False)> _
    Overloads Function Detach() As Object
        Return m_TextBox
    End Function

    <ComVisible(True)> _
    Public Property AcceptsReturn() As Boolean
        <DescriptionAttribute("Gets or sets a value indicating whether pressing ENTER in a multiline TextBox control creates a new line of text in the control or activates the default button for the form.")> _
        Get
            Return m_TextBox.AcceptsReturn
        End Get
        Set(ByVal value As Boolean)
            m_TextBox.AcceptsReturn = value
            System.OnExit(Nothing)
        End Set
    End Property

    <ComVisible(True)> _
    Public Property CharacterCasing() As CharacterCasing
        <DescriptionAttribute("Gets or sets whether the TextBox control modifies the case of characters as they are typed.")> _
        Get
            Return m_TextBox.CharacterCasing
        End Get
        Set(ByVal value As CharacterCasing)
            m_TextBox.CharacterCasing = value
        End Set
    End Property

    <ComVisible(True)> _
    Public Property PasswordChar() As String
        <DescriptionAttribute("Gets or sets the character used to mask characters of a password in a single-line TextBox control.")> _
        Get
            ' Windows Forms stores a Char, which is returned here as a one-character string.
            Return m_TextBox.PasswordChar
        End Get
        Set(ByVal value As String)
            ' Converting the string to Char keeps only its first character, so setting "xyz" masks
            ' input with "x".
            m_TextBox.PasswordChar = value
        End Set
    End Property

    <ComVisible(True)> _
    Public Property ScrollBars() As ScrollBars
        <DescriptionAttribute("Gets or sets which scroll bars should appear in a multiline TextBox control.")> _
        Get
            Return m_TextBox.ScrollBars
        End Get
        Set(ByVal value As ScrollBars)
            m_TextBox.ScrollBars = value
        End Set
    End Property

End Class

''' <summary>
''' Windows Forms text box that stores the owning TextBox wrapper, returned by Detach.
''' </summary>
<ComVisible(False)> Public Class TextBoxEx
    Inherits Global.System.Windows.Forms.TextBox
    Implements Global.IConnect

    Private m_Object As Object
    Public Function Attach(ByVal value As Object) As Object Implements Global.IConnect.Attach
        m_Object = value
    End Function
    Public Function Detach() As Object Implements Global.IConnect.Detach
        Return m_Object
    End Function

End Class
