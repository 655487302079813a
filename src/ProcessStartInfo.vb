' Wraps System.Diagnostics.ProcessStartInfo, the settings object that the Process wrapper uses
' when starting a program. It is built either from a file name and arguments or around an existing
' info object. Every property reads and writes the held object directly, so wrappers that share
' one info object see each other's changes.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTProcessStartInfo = System.Diagnostics.ProcessStartInfo

<Description("Specifies a set of values used when starting a process."),
Guid("115D3F75-ABCA-4dc3-A25A-E38ACB1522A5"),
ClassInterface(ClassInterfaceType.AutoDual),
ProgIdAttribute("")> _
Public Class ProcessStartInfo

	Private m_ProcessStartInfo As RTProcessStartInfo

	''' <summary>
	''' Leaving both parameters out stores Nothing, which the platform object reports back as an
	''' empty string.
	''' </summary>
	Sub New(Optional ByVal filename As String = Nothing, Optional ByVal arguments As String = Nothing)
		Dim Info As New RTProcessStartInfo
		Info.FileName = filename
		Info.Arguments = arguments
		Attach(Info)
	End Sub

	Sub New(ByVal info As RTProcessStartInfo)
		Attach(info)
	End Sub

	<ComVisible(False)> _
		Function Attach(ByVal ProcessStartInfo As Object) As Object
		' Keeps a reference rather than a copy, because the platform type is a class; an argument
		' of any other type throws InvalidCastException.
		m_ProcessStartInfo = DirectCast(ProcessStartInfo, Global.System.Diagnostics.ProcessStartInfo)
		Return Nothing
	End Function

	<ComVisible(False)> _
	Function Detach() As Object
		Return m_ProcessStartInfo
	End Function

	<Description("Gets or sets the set of command line arguments to use when starting the application."), ComVisible(True)> _
	Property Arguments() As String
		Get
			Return m_ProcessStartInfo.Arguments
		End Get
		Set(ByVal NewValue As String)
			m_ProcessStartInfo.Arguments = NewValue
		End Set
	End Property

	''' <summary>
	''' Has no effect when UseShellExecute is True.
	''' </summary>
	<Description("Gets or sets a value indicating whether to start the process in a new window."), ComVisible(True)> _
	Property CreateNoWindow() As Boolean
		Get
			Return m_ProcessStartInfo.CreateNoWindow
		End Get
		Set(ByVal NewValue As Boolean)
			m_ProcessStartInfo.CreateNoWindow = NewValue
		End Set
	End Property

	<Description("Gets or sets the application or document to start."), ComVisible(True)> _
	Property FileName() As String
		Get
			Return m_ProcessStartInfo.FileName
		End Get
		Set(ByVal NewValue As String)
			m_ProcessStartInfo.FileName = NewValue
		End Set
	End Property

	''' <summary>
	''' Redirection requires UseShellExecute to be False, or starting the process throws
	''' InvalidOperationException; the redirected text is then read through the Process wrapper's
	''' StandardOutput.
	''' </summary>
	<Description("Gets or sets a value indicating whether the process output is written to the Process instance's StandardOutput member, enabling you to write to a destination other than the standard output stream (usually the monitor screen). Used to write data to a file, for example."), ComVisible(True)> _
	Property RedirectStandardOutput() As Boolean
		Get
			Return m_ProcessStartInfo.RedirectStandardOutput
		End Get
		Set(ByVal NewValue As Boolean)
			m_ProcessStartInfo.RedirectStandardOutput = NewValue
		End Set
	End Property

	''' <summary>
	''' When True, FileName may name a document that the shell opens with its associated program;
	''' output redirection needs False.
	''' </summary>
	<Description("Gets or sets a value indicating whether to use the operating system shell to start the process."), ComVisible(True)> _
	Property UseShellExecute() As Boolean
		Get
			Return m_ProcessStartInfo.UseShellExecute
		End Get
		Set(ByVal NewValue As Boolean)
			m_ProcessStartInfo.UseShellExecute = NewValue
		End Set
	End Property

	''' <summary>
	''' Uses the platform enum directly rather than converting to a wrapper type.
	''' </summary>
	<Description("Specified how a new window should appear when the system starts a process."), ComVisible(True)> _
	Property WindowStyle() As Global.System.Diagnostics.ProcessWindowStyle
		Get
			Return m_ProcessStartInfo.WindowStyle
		End Get
		Set(ByVal NewValue As Global.System.Diagnostics.ProcessWindowStyle)
			m_ProcessStartInfo.WindowStyle = NewValue
		End Set
	End Property

End Class
