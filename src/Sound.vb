Imports System.runtime.InteropServices
Imports System.ComponentModel
Imports System.reflection

<ProgId(""), _
Guid("7FB8267A-9E12-452f-AA14-CCE204F09DC7"), _
ClassInterface(ClassInterfaceType.AutoDual), _
Description("Under Development.")> _
Public Class Sound
    Public Const SND_SYNC As Integer = &H0 ' /* play synchronously (default) */ 
    Public Const SND_ASYNC As Integer = &H1 ' /* play asynchronously */ 
    Public Const SND_MEMORY As Integer = &H4 ' /* lpszSoundName points to a memory file */
    Public Const SND_ALIAS As Integer = &H10000 ' /* name is a WIN.INI [sounds] entry */
    Public Const SND_NODEFAULT As Integer = &H2 ' /* no default sound event */
    Public Const SND_FILENAME As Integer = &H20000 ' /* lpszSoundName is a file name */
    Public Const SND_RESOURCE As Integer = &H40004 ' /* lpszSoundName is a resource name or atom */
    Sub New()
    End Sub

    ''' <summary>
    ''' Keeps the sound PlayResource plays from memory pinned while it may still be playing.
    ''' </summary>
    Private Shared m_Playing As GCHandle

    Private Declare Function mciSendString Lib "Winmm.dll" Alias "mciSendStringA" _
  (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, _
  ByVal uReturnLength As Integer, ByVal hwndCallback As IntPtr) As Integer

    ''' <summary>
    ''' Declare Auto binds the Unicode PlaySound on current Windows, so paths with non-ANSI
    ''' characters pass through unchanged.
    ''' </summary>
    Public Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" _
                        (ByVal name As String, _
                         ByVal hmod As Integer, _
                         ByVal flags As Integer) As Integer

    ''' <summary>
    ''' The byte array overload is used with SND_MEMORY; the array arrives as a pointer to its first
    ''' byte.
    ''' </summary>
    Public Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" _
                        (ByVal name As Byte(), _
                         ByVal hmod As Integer, _
                         ByVal flags As Integer) As Integer


    Sub Play(ByVal filename As String)
        Try
            ' The result is ignored, and any exception such as a missing winmm.dll is swallowed.
            ' Without SND_NODEFAULT, Windows plays its default sound when the file cannot be
            ' found.
            PlaySound(filename, 0, SND_ASYNC Or SND_FILENAME)
        Catch
        End Try
    End Sub

    Sub PlayResource(ByVal resource As String)
        Dim resourceStream As Global.System.IO.Stream
        Dim soundBytes As Byte()
        Dim assemblyname As String = Global.System.Reflection.Assembly.GetExecutingAssembly().GetName.Name

        ' The name is the assembly name plus the resource. For example, assembly Lib with resource
        ' ding.wav looks up Lib.ding.wav.
        resourceStream = Global.System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(assemblyname + "." + resource)
        ' An unknown resource returns without any sound.
        If resourceStream Is Nothing Then Exit Sub

        ReDim soundBytes(resourceStream.Length)
        resourceStream.Read(soundBytes, 0, resourceStream.Length)
        resourceStream.Close()
        ' Playing goes on after the call returns, so the bytes stay pinned until the next sound
        ' from memory replaces this one.
        Dim previous As GCHandle = m_Playing
        m_Playing = GCHandle.Alloc(soundBytes, GCHandleType.Pinned)
        PlaySound(soundBytes, 0, SND_MEMORY Or SND_ASYNC)
        If previous.IsAllocated Then previous.Free()
    End Sub

    Sub PlaySystem(ByVal name As String)
        ' The name is a registered sound event alias. SND_NODEFAULT keeps an unknown alias silent
        ' instead of playing the default beep.
        PlaySound(name, 0, SND_ALIAS Or SND_ASYNC Or SND_NODEFAULT)
    End Sub
End Class
