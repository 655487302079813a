Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Shared base for OpenFileDialog and SaveFileDialog. The parameterless constructor attaches
''' nothing; each derived dialog passes its own framework dialog to Attach.
''' </summary>
<Guid("E6A4C2D8-1B35-4F79-9A0E-3D8B5C7F1246"), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 ProgID(""), _
 Description("Displays a dialog box from which the user can select a file.")> _
Public Class FileDialog
    Inherits CommonDialog

    ''' <summary>
    ''' Holds the same framework dialog that Attach also hands to the base class. It stays Nothing
    ''' until Attach runs, and any property below read or set before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private m_FileDialog As Global.System.Windows.Forms.FileDialog

    ''' <summary>
    ''' Attaches nothing, so a derived dialog must call Attach with its own framework dialog before
    ''' any property here is used.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The field is stored before the base call so both layers refer to one dialog.
    ''' ComVisible(False) keeps Attach and Detach off the script interface, and the result is always
    ''' Nothing.
    ''' </summary>
    <ComVisible(False)> _
    Public Overloads Function Attach(ByVal dialog As Global.System.Windows.Forms.FileDialog) As Object
        m_FileDialog = dialog
        MyBase.Attach(m_FileDialog)
        Return Nothing
    End Function

    <ComVisible(False)> _
    Public Overloads Function Detach() As Object
        ' Gives back the dialog passed to Attach, or Nothing if Attach was never called.
        Return m_FileDialog
    End Function

    ''' <summary>
    ''' This is the only Overridable member in the class, so it is the one property a derived dialog
    ''' can replace.
    ''' </summary>
    <Description("Gets or sets a value indicating whether the dialog box displays a warning if the user specifies a file name that does not exist.")> _
    Public Overridable Property CheckFileExists() As Boolean
        Get
            Return m_FileDialog.CheckFileExists
        End Get
        Set(ByVal Value As Boolean)
            m_FileDialog.CheckFileExists = Value
        End Set
    End Property

    <Description("Gets or sets the default file name extension.")> _
    Public Property DefaultExt() As String
        Get
            Return m_FileDialog.DefaultExt
        End Get
        Set(ByVal Value As String)
            ' The framework expects the extension without a leading dot. With "txt", a typed name
            ' "notes" is saved as "notes.txt" while AddExtension is left at its default of true.
            m_FileDialog.DefaultExt = Value
        End Set
    End Property

    <Description("Gets or sets a string containing the file name selected in the file dialog box.")> _
    Public Property FileName() As String
        Get
            Return m_FileDialog.FileName
        End Get
        Set(ByVal Value As String)
            m_FileDialog.FileName = Value
        End Set
    End Property

    <Description("Gets the file names of all selected files in the dialog box.")> _
    Public ReadOnly Property FileNames() As String()
        Get
            Return m_FileDialog.FileNames
        End Get
    End Property

    <Description("Gets or sets the current file name filter string, which determines the choices that appear in the Files of type box in the dialog box.")> _
    Public Property Filter() As String
        Get
            Return m_FileDialog.Filter
        End Get
        Set(ByVal Value As String)
            ' The framework expects description and pattern pairs joined by "|", such as "Text
            ' files|*.txt|All files|*.*". A string with an odd number of parts makes the framework
            ' throw ArgumentException.
            m_FileDialog.Filter = Value
        End Set
    End Property

    <Description("Gets or sets the index of the filter currently selected in the file dialog box.")> _
    Public Property FilterIndex() As Integer
        Get
            Return m_FileDialog.FilterIndex
        End Get
        Set(ByVal Value As Integer)
            ' The framework counts filters from 1, so with the filter above, 2 selects "All
            ' files".
            m_FileDialog.FilterIndex = Value
        End Set
    End Property

    <Description("Gets or sets the initial directory displayed by the file dialog box.")> _
    Public Property InitialDirectory() As String
        Get
            Return m_FileDialog.InitialDirectory
        End Get
        Set(ByVal Value As String)
            m_FileDialog.InitialDirectory = Value
        End Set
    End Property

    <Description("Gets or sets the file dialog box title.")> _
    Public Property Title() As String
        Get
            Return m_FileDialog.Title
        End Get
        Set(ByVal Value As String)
            m_FileDialog.Title = Value
        End Set
    End Property

End Class
