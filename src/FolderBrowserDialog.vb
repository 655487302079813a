Imports System
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Wraps a Windows Forms FolderBrowserDialog. The CommonDialog base is attached to the same
''' instance, so base members and the properties below act on one dialog.
''' </summary>
<DescriptionAttribute("Represents a common dialog box that allows the user to choose a folder."), _
ProgId(""), _
ClassInterface(ClassInterfaceType.AutoDual), _
Guid("276ABF9B-FBAD-4f50-8DEC-49E8D9F3B72F")> _
Public Class FolderBrowserDialog

    Inherits CommonDialog
    Private m_FolderBrowserDialog As Global.System.Windows.Forms.FolderBrowserDialog

    ''' <summary>
    ''' A new wrapper always starts attached to a fresh dialog, so properties can be read and set
    ''' before any explicit Attach.
    ''' </summary>
    Sub New()
        Attach(CObj(New Global.System.Windows.Forms.FolderBrowserDialog))
    End Sub

    ''' <summary>
    ''' CType throws InvalidCastException for anything other than a Windows Forms
    ''' FolderBrowserDialog. The field is set before the base is attached, so both refer to the same
    ''' dialog.
    ''' </summary>
    <ComVisible(False)> _
    Public Overloads Function Attach(ByVal FolderBrowserDialog As Object) As Object
        m_FolderBrowserDialog = CType(FolderBrowserDialog, Global.System.Windows.Forms.FolderBrowserDialog)
        MyBase.Attach(m_FolderBrowserDialog)
    End Function

    <ComVisible(False)> _
    Public Overloads Function Detach() As Object
        ' Hands back the wrapped dialog. The wrapper keeps its reference and stays usable.
        Return m_FolderBrowserDialog
    End Function

    ''' <summary>
    ''' Gets or sets the descriptive text displayed above the tree view control in the dialog box.
    ''' </summary>
    Public Property Description() As String
        <DescriptionAttribute("Gets or sets the descriptive text displayed above the tree view control in the dialog box.")> _
        Get
            Return m_FolderBrowserDialog.Description
        End Get
        Set(ByVal Value As String)
            m_FolderBrowserDialog.Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Resets properties to their default values.
    ''' </summary>
    <DescriptionAttribute("Resets properties to their default values.")> _
    Public Sub Reset()
        ' Acts on the wrapped dialog, so values set through this wrapper are reset as well.
        m_FolderBrowserDialog.Reset()
    End Sub

    ''' <summary>
    ''' Gets or sets the root folder where the browsing starts from.
    ''' </summary>
    Public Property RootFolder() As SpecialFolder
        <DescriptionAttribute("Gets or sets the root folder where the browsing starts from.")> _
        Get
            Return m_FolderBrowserDialog.RootFolder
        End Get
        Set(ByVal Value As SpecialFolder)
            m_FolderBrowserDialog.RootFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the path selected by the user.
    ''' </summary>
    Public Property SelectedPath() As String
        <DescriptionAttribute("Gets or sets the path selected by the user.")> _
        Get
            ' Also read back after the dialog closes, so any value set here before showing is
            ' overwritten by the user's choice.
            Return m_FolderBrowserDialog.SelectedPath
        End Get
        Set(ByVal Value As String)
            m_FolderBrowserDialog.SelectedPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the New Folder button appears in the folder browser dialog box.
    ''' </summary>
    Public Property ShowNewFolderButton() As Boolean
        <DescriptionAttribute("Gets or sets a value indicating whether the New Folder button appears in the folder browser dialog box.")> _
        Get
            Return m_FolderBrowserDialog.ShowNewFolderButton
        End Get
        Set(ByVal Value As Boolean)
            m_FolderBrowserDialog.ShowNewFolderButton = Value
        End Set
    End Property

End Class
