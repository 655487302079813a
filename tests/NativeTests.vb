Imports Xunit

''' <summary>
''' The library's own Windows DLL calls, reached as a script reaches them, answer through the
''' stand-ins in stubs/ instead of stopping with an exception.
''' </summary>
Public Class NativeTests

    <Fact>
    Public Sub GetKeyStateGivesANumber()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Assert.IsType(Of Integer)(form.GetKeyState(Global.System.Windows.Forms.Keys.CapsLock))
    End Sub

    <Fact>
    Public Sub AFormTakesAParent()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim owner As Object = kix.Form()
        Dim child As Object = kix.Form()
        owner.Show()
        child.Parent = owner
        owner.Hide()
    End Sub

    <Fact>
    Public Sub PlayRunsAndAMissingFileReportsFailure()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim sound As Object = kix.Sound()
        Dim missing As String = Global.System.IO.Path.Combine(Global.System.IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".wav")
        sound.Play(missing)
        Assert.Equal(0, sound.PlaySound(missing, 0, sound.SND_FILENAME))
    End Sub

    <Fact>
    Public Sub PlaySystemRuns()
        Dim kix As Object = CreateObject("Kixforms.System")
        kix.Sound().PlaySystem("SystemAsterisk")
    End Sub

End Class
