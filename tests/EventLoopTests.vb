Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Events queued by the wrappers come back from DoEvents as a script's loop reads them.
''' </summary>
Public Class EventLoopTests

    ''' <summary>Empties what earlier tests left queued.</summary>
    Friend Shared Sub Drain()
        ' The loop runs until DoEvents returns an empty string, which means nothing is queued.
        ' Passing False keeps each call from waiting for a new event.
        Do While Kixforms.System.SharedDoEvents(False) <> ""
        Loop
    End Sub

    ''' <summary>Raises a native event the way the control itself does, through its protected On method.</summary>
    Friend Shared Sub Raise(ByVal native As Object, ByVal method As String, ByVal e As Object)
        ' The method is found by name among the non-public instance members of the control's
        ' runtime type and is given the args as its single argument. A name that matches no method
        ' makes the call fail with an exception.
        native.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(native, {e})
    End Sub

    Friend Shared Sub Click(ByVal button As Kixforms.Button)
        ' PerformClick only clicks a button that can be selected, which is why the tests show the
        ' form before clicking.
        CType(button.Detach(), Global.System.Windows.Forms.Button).PerformClick()
    End Sub

    <Fact>
    Public Sub ClickCodesComeBackOldestFirstThenNothing()
        Drain()
        Dim form As New Kixforms.Form()
        Dim ok As New Kixforms.Button()
        Dim cancel As New Kixforms.Button()
        ok.Click = "OnOK()"
        cancel.Click = "OnCancel()"
        form.Controls.Add(ok)
        form.Controls.Add(cancel)
        form.Show()
        ' Cancel is clicked before OK, so the codes come back oldest first: OnCancel, then OnOK,
        ' then an empty string.
        Click(cancel)
        Click(ok)
        Assert.Equal("OnCancel()", form.DoEvents())
        Assert.Equal("OnOK()", form.DoEvents())
        Assert.Equal("", form.DoEvents(False))
        form.Hide()
    End Sub

    <Fact>
    Public Sub ControlsGiveBackTheirWrappers()
        Dim form As New Kixforms.Form()
        Dim button As New Kixforms.Button()
        Dim box As New Kixforms.TextBox()
        form.Controls.Add(button)
        form.Controls.Add(box)
        ' Item must return the same wrapper objects that were added, in the order they were added.
        Assert.Same(button, form.Controls.Item(0))
        Assert.Same(box, form.Controls.Item(1))
    End Sub

    <Fact>
    Public Sub TimerTickEndsAWait()
        Drain()
        Dim timer As New Kixforms.Timer()
        ' With a 20 ms interval, DoEvents(True) blocks until an event arrives, and the first
        ' tick's code ends that wait.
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
        ' The key args are kept on the wrapper, so KeyCode F5 can still be read after DoEvents has
        ' returned the code.
        Raise(box.Detach(), "OnKeyDown", New Global.System.Windows.Forms.KeyEventArgs(Global.System.Windows.Forms.Keys.F5))
        Assert.Equal("OnKey()", form.DoEvents(False))
        Assert.Equal(Global.System.Windows.Forms.Keys.F5, box.KeyDownEventArgs.KeyCode)
        form.Hide()
    End Sub

End Class
