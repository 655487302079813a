Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Events queued by the wrappers come back from DoEvents as a script's loop reads them.
''' </summary>
Public Class EventLoopTests

    ''' <summary>Empties what earlier tests left queued.</summary>
    Friend Shared Sub Drain()
        Do While Kixforms.System.SharedDoEvents(False) <> ""
        Loop
    End Sub

    <Fact>
    Public Sub ButtonClickCodeComesBackOnce()
        Drain()
        Dim form As New Kixforms.Form()
        Dim button As New Kixforms.Button()
        button.Click = "OnOK()"
        form.Controls.Add(button)
        form.Show()
        CType(button.Detach(), Global.System.Windows.Forms.Button).PerformClick()
        Assert.Equal("OnOK()", form.DoEvents())
        Assert.Equal("", form.DoEvents(False))
        form.Hide()
    End Sub

    <Fact>
    Public Sub TimerTickEndsAWait()
        Drain()
        Dim timer As New Kixforms.Timer()
        timer.Interval = 20
        timer.Tick = "OnTick()"
        timer.Start()
        Assert.Equal("OnTick()", New Kixforms.Application().DoEvents(True))
        timer.Stop()
    End Sub

    <Fact>
    Public Sub KeyDownArgsReachTheScript()
        Drain()
        Dim form As New Kixforms.Form()
        Dim box As New Kixforms.TextBox()
        box.KeyDown = "OnKey()"
        form.Controls.Add(box)
        form.Show()
        Dim native As Global.System.Windows.Forms.Control = box.Detach()
        native.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(native, {New Global.System.Windows.Forms.KeyEventArgs(Global.System.Windows.Forms.Keys.F5)})
        Assert.Equal("OnKey()", form.DoEvents(False))
        Assert.Equal(Global.System.Windows.Forms.Keys.F5, box.KeyDownEventArgs.KeyCode)
        form.Hide()
    End Sub

End Class
