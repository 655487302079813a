Imports Xunit

''' <summary>
''' A script's path: the start object made by name, everything else made from it, late bound.
''' </summary>
Public Class StartObjectTests

    <Fact>
    Public Sub ScriptBuildsAFormAndGetsTheClickCode()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim button As Object = kix.Button()
        button.Click = "OnOK()"
        form.Controls.Add(button)
        form.Show()
        EventLoopTests.Click(button)
        Assert.Equal("OnOK()", form.DoEvents())
        form.Hide()
    End Sub

    <Fact>
    Public Sub ClosingCodeDecidesWhetherTheFormCloses()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        form.Closing = "OnClosing()"
        form.Closed = "OnClosed()"
        form.Show()
        form.Close()
        Assert.Equal("OnClosing()", form.DoEvents())
        form.ClosingEventArgs.Cancel = True
        Assert.Equal("", form.DoEvents(False))
        Assert.True(form.Visible)
        kix.Application().Exit()
        Assert.Equal("OnClosing()", form.DoEvents(False))
        Assert.Equal("OnClosed()", form.DoEvents(False))
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub ScriptDrawsOnABitmap()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim bitmap As Object = kix.Bitmap().FromSize(kix.Size(4, 4))
        kix.Graphics().FromImage(bitmap).Clear(kix.Color().FromName("Red"))
        Assert.Equal(Global.System.Drawing.Color.Red.ToArgb(), CType(bitmap.Detach(), Global.System.Drawing.Bitmap).GetPixel(2, 2).ToArgb())
    End Sub

End Class
