' Wraps System.Diagnostics.Process. A caller configures it through StartInfo, calls Start, then
' reads HasExited or StandardOutput. Start returns the same wrapper, so these calls can chain.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTProcess = System.Diagnostics.Process

<ClassInterface(ClassInterfaceType.AutoDual),
Guid("B202B084-DA06-4789-A7CE-05C8EB50A38B"),
Description("Provides access to local and remote processes and enables you to start and stop local system processes."),
ProgIdAttribute("")> _
Public Class Process

	Private m_Process As RTProcess

	''' <summary>
	''' A supplied process is wrapped as it is; otherwise a new process is created that has not been
	''' started and has no program set.
	''' </summary>
	Sub New(Optional ByVal Process As RTProcess = Nothing)
		If Not Process Is Nothing Then
			Attach(Process)
			Return
		End If
		Attach(New RTProcess())
	End Sub

	<ComVisible(False)> _
	Overloads Function Attach(ByVal Process As Object) As Object
		m_Process = DirectCast(Process, RTProcess)
		Return Nothing
	End Function

	<ComVisible(False)> _
	Overloads Function Detach() As Object
		Return m_Process
	End Function

	<Description("Gets a value indicating whether the associated process has been terminated.")> _
	Public ReadOnly Property HasExited() As Boolean
		Get
			Return m_Process.HasExited
		End Get
	End Property

	<Description("Gets a StreamReader through which the application can read output from the process.")> _
	Public ReadOnly Property StandardOutput() As StreamReader
		Get
			' A new reader wrapper is made on every read. The platform stream exists only after
			' the process was started with RedirectStandardOutput on and UseShellExecute off;
			' otherwise the platform throws InvalidOperationException.
			Return New StreamReader(m_Process.StandardOutput)
		End Get
	End Property

	<Description("Starts a process resource and associates it with a Process component.")> _
	Public Function Start() As Process
		m_Process.Start()
		Return Me
	End Function

	<Description("Gets or sets the properties to pass to the Start method of the Process.")> _
	Overloads Property StartInfo() As ProcessStartInfo
		Get
			' The returned wrapper holds the process's own start-info object, so changes made
			' through it take effect without assigning StartInfo again.
			Return New Kixforms.ProcessStartInfo(m_Process.StartInfo)
		End Get
		Set(ByVal Value As Kixforms.ProcessStartInfo)
			m_Process.StartInfo = CType(Value.Detach(), Global.System.Diagnostics.ProcessStartInfo)
		End Set
	End Property

End Class
