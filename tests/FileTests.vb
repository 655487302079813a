Imports Xunit

Public Class FileTests

    <Fact>
    Public Sub OpenTextReadsLineByLine()
        Dim path As String = Global.System.IO.Path.GetTempFileName()
        ' The lines end in LF only. ReadLine strips the LF, and after the second line EndOfStream
        ' is true because the trailing LF was consumed with it.
        Global.System.IO.File.WriteAllText(path, "first" & vbLf & "second" & vbLf)
        Dim reader As Kixforms.StreamReader = New Kixforms.File().OpenText(path)
        Assert.Equal("first", reader.ReadLine())
        Assert.False(reader.EndOfStream)
        Assert.Equal("second", reader.ReadLine())
        Assert.True(reader.EndOfStream)
        reader.Close()
        Global.System.IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub ProcessOutputIsReadBack()
        Dim kix As Object = CreateObject("Kixforms.System")
        ' Redirecting standard output requires UseShellExecute to be False. The result of Start
        ' gives the output stream, which is read to the end and trimmed of its line break.
        Dim info As Object = kix.ProcessStartInfo("echo", "two words")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Dim process As Object = kix.Process()
        process.StartInfo = info
        Assert.Equal("two words", process.Start().StandardOutput.ReadToEnd().Trim())
    End Sub

End Class
