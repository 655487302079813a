' Wraps the Windows Forms save dialog for scripts. It adds save-only options on top of the shared
' FileDialog wrapper and hands that wrapper the same dialog instance, so both read and change one
' dialog.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Description("Represents a common dialog box that allows the user to specify options for saving a file."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    Guid("53DCB65F-F8A5-42e1-AED1-E35B39137EF2")> _
Public Class SaveFileDialog
    Inherits FileDialog

    Private m_SaveFileDialog As Global.System.Windows.Forms.SaveFileDialog

    Public Sub New()
        MyBase.New()
        Me.Attach(New Global.System.Windows.Forms.SaveFileDialog())
    End Sub

    ''' <summary>
    ''' Stores the dialog before passing it on, so this class and the base class act on the same
    ''' instance.
    ''' </summary>
    <ComVisible(False)>Public Function Attach(ByVal obj As Global.System.Windows.Forms.SaveFileDialog) As Object
        Me.m_SaveFileDialog = obj
        MyBase.Attach(Me.m_SaveFileDialog)
    End Function

    <ComVisible(False)>Public Function Detach() As Object
        Return Me.m_SaveFileDialog
    End Function

    <Description("Gets or sets a value indicating whether the dialog box prompts the user for permission to create a file if the user specifies a file that does not exist.")> _
    Public Property CreatePrompt() As Boolean
        Get
            Return Me.m_SaveFileDialog.CreatePrompt
        End Get
        Set(ByVal value As Boolean)
            Me.m_SaveFileDialog.CreatePrompt = value
        End Set
    End Property

    <Description("Resets all dialog box options to their default values.")> _
    Public Function Reset() As Object
        ' Resets the whole dialog, base options included: CreatePrompt returns to False and
        ' OverwritePrompt to True.
        Me.m_SaveFileDialog.Reset()
    End Function

    <Description("Gets or sets a value indicating whether the Save As dialog box displays a warning if the user specifies a file name that already exists.")> _
    Public Property OverwritePrompt() As Boolean
        Get
            Return m_SaveFileDialog.OverwritePrompt
        End Get
        Set(ByVal value As Boolean)
            ' When True, choosing an existing file asks for confirmation before the dialog can
            ' close with OK.
            Me.m_SaveFileDialog.OverwritePrompt = value
        End Set
    End Property

End Class
