' Exposes the platform open-file dialog through the FileDialog base. The constructor creates a
' dialog, and Attach stores it and hands the same instance to the base class. Each property and
' Reset forwards to that stored dialog, and Detach returns it.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTOpenFileDialog = System.Windows.Forms.OpenFileDialog

<ClassInterface(ClassInterfaceType.AutoDual),
Guid("AF8C9ECB-293E-4edb-A9D1-FAAC85EF7326"), ProgIdAttribute(""),
Description("Represents a common dialog box that displays the control that allows the user to open a file.")> _
Public Class OpenFileDialog
	Inherits FileDialog

	Private m_OpenFileDialog As RTOpenFileDialog


	Sub New()
		Attach(New RTOpenFileDialog())
	End Sub

	<ComVisible(False)> _
	Overloads Function Attach(ByVal obj As RTOpenFileDialog) As Object
		m_OpenFileDialog = obj
		MyBase.Attach(m_OpenFileDialog)
		Return Nothing
	End Function

	<ComVisible(False)> _
	Overloads Function Detach() As Object
		Return m_OpenFileDialog
	End Function

	<Description("Gets or sets a value indicating whether the dialog box displays a warning if the user specifies a file name that does not exist.")> _
	Overrides Property CheckFileExists() As Boolean
		Get
			Return m_OpenFileDialog.CheckFileExists
		End Get
		Set(ByVal NewValue As Boolean)
			m_OpenFileDialog.CheckFileExists = NewValue
		End Set
	End Property

	<Description("Gets or sets a value indicating whether the read-only check box is selected.")> _
	Overloads Property ReadOnlyChecked() As Boolean
		Get
			Return m_OpenFileDialog.ReadOnlyChecked
		End Get
		Set(ByVal NewValue As Boolean)
			m_OpenFileDialog.ReadOnlyChecked = NewValue
		End Set
	End Property

	<Description("Resets all dialog box options to their default values.")> _
	Overloads Function Reset() As Object
		m_OpenFileDialog.Reset()
		Return Nothing
	End Function

	<Description("Gets or sets a value indicating whether the dialog contains a read-only check box.")> _
	Property ShowReadOnly() As Boolean
		Get
			Return m_OpenFileDialog.ShowReadOnly
		End Get
		Set(ByVal newValue As Boolean)
			m_OpenFileDialog.ShowReadOnly = newValue
		End Set
	End Property

End Class
