Imports Xunit

''' <summary>
''' Controls and components as a script builds and reads them, made from the start object.
''' </summary>
Public Class ControlTests

    <Fact>
    Public Sub TrayIconAndItsMenuQueueTheirClickCodes()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim tray As Object = kix.NotifyIcon()
        Dim menu As Object = kix.ContextMenu()
        menu.MenuItems.Add(kix.MenuItem("Open", "OnOpen()"))
        menu.MenuItems.Add(kix.MenuItem("Quit", "OnQuit()"))
        tray.ContextMenu = menu
        tray.Click = "OnTray()"
        ' Raise is handed the framework NotifyIcon from Detach and the name of its OnClick method.
        ' The menu click then goes through PerformClick on the second item, "Quit".
        EventLoopTests.Raise(tray.Detach(), "OnClick", Global.System.EventArgs.Empty)
        CType(tray.ContextMenu.Detach(), Windows.Forms.ContextMenu).MenuItems(1).PerformClick()
        ' Codes come back in the order the events fired, the tray click first and then the menu
        ' item.
        Assert.Equal("OnTray()", kix.Application().DoEvents(False))
        Assert.Equal("OnQuit()", kix.Application().DoEvents(False))
        ' Reading ContextMenu back through the wrapper still shows both items added before it was
        ' assigned.
        Assert.Equal(2, tray.ContextMenu.MenuItems.Count)
    End Sub

    <Fact>
    Public Sub AutoSizeLabelGrowsAndPictureBoxQueuesItsClick()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim label As Object = kix.Label()
        Dim picture As Object = kix.PictureBox()
        label.AutoSize = True
        label.Text = "a"
        form.Controls.Add(label)
        form.Controls.Add(picture)
        form.Show()
        ' Read after Show, so AutoSize has already fitted the one-letter text. The longer text
        ' must then make the label wider.
        Dim narrow As Integer = label.Width
        label.Text = "a much longer label text"
        Assert.True(label.Width > narrow)
        ' FromSize builds a 4 by 4 bitmap, so Width read back through the picture's Image wrapper
        ' is 4.
        picture.Image = kix.Bitmap().FromSize(kix.Size(4, 4))
        picture.Click = "OnPicture()"
        EventLoopTests.Raise(picture.Detach(), "OnClick", Global.System.EventArgs.Empty)
        Assert.Equal("OnPicture()", form.DoEvents(False))
        Assert.Equal(4, picture.Image.Width)
        form.Hide()
    End Sub

    <Fact>
    Public Sub TextBoxSelectionReadsAndReplacesText()
        Dim box As Object = CreateObject("Kixforms.System").TextBox()
        box.Multiline = True
        box.Text = "first line" & vbCrLf & "second line"
        ' SelectionStart counts from 0. In "first line", index 6 is the "l" of "line", and a
        ' length of 4 takes exactly "line".
        box.SelectionStart = 6
        box.SelectionLength = 4
        Assert.Equal("line", box.SelectedText)
        box.SelectedText = "row"
        Assert.Equal("first row" & vbCrLf & "second line", box.Text)
        Assert.True(box.Multiline)
    End Sub

    <Fact>
    Public Sub RichTextFindsWordsAndSurvivesAFile()
        Dim rich As Object = CreateObject("Kixforms.System").RichTextBox()
        rich.Text = "alpha beta gamma"
        ' Find returns the zero-based index of the first match: "beta" starts at 6 and "gamma" at
        ' 11 in "alpha beta gamma".
        Assert.Equal(6, rich.Find("beta"))
        Assert.Equal(11, rich.Find("gamma"))
        Dim path As String = IO.Path.GetTempFileName()
        Try
            ' Clearing Text before LoadFile ensures the text checked afterwards came from the
            ' file. TrimEnd lets the comparison ignore trailing whitespace after the load.
            rich.SaveFile(path)
            rich.Text = ""
            rich.LoadFile(path)
            Assert.Equal("alpha beta gamma", rich.Text.TrimEnd())
        Finally
            ' Runs even when an assertion fails, so the temporary file is always removed.
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub ProgressBarKeepsItsValueInsideTheRange()
        Dim bar As Object = CreateObject("Kixforms.System").ProgressBar()
        bar.Minimum = 10
        bar.Maximum = 20
        bar.Value = 15
        Assert.Equal(10, bar.Minimum)
        Assert.Equal(20, bar.Maximum)
        Assert.Equal(15, bar.Value)
        ' 21 is above Maximum 20. ThrowsAny accepts any exception type, since the exact type
        ' reaching a late-bound caller is not what is being tested.
        Assert.ThrowsAny(Of Exception)(Sub() bar.Value = 21)
        ' A rejected assignment leaves the earlier value of 15 in place.
        Assert.Equal(15, bar.Value)
    End Sub

    <Fact>
    Public Sub TabPagesHoldTheirControlsAndSelectionIsQueued()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim tabs As Object = kix.TabControl()
        Dim first As Object = kix.TabPage("One")
        Dim second As Object = kix.TabPage("Two")
        Dim button As Object = kix.Button()
        tabs.TabPages.Add(first)
        tabs.TabPages.Add(second)
        second.Controls.Add(button)
        tabs.SelectedIndexChanged = "OnTab()"
        form.Controls.Add(tabs)
        form.Show()
        ' The button's Parent must be the same page wrapper the script made, not a fresh one.
        Assert.Same(second, button.Parent)
        ' Index 1 is the page "Two". Changing the selection queues the code assigned to
        ' SelectedIndexChanged.
        tabs.SelectedIndex = 1
        Assert.Equal("OnTab()", form.DoEvents(False))
        Assert.Equal("Two", tabs.SelectedTab.Text)
        form.Hide()
    End Sub

    <Fact>
    Public Sub StatusBarGivesItsPanelsInOrder()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim bar As Object = kix.StatusBar()
        bar.ShowPanels = True
        bar.Panels.Add(kix.StatusBarPanel("Ready"))
        bar.Panels.Add(kix.StatusBarPanel("Line 1"))
        Assert.Equal(2, bar.Panels.Count)
        Assert.Equal("Line 1", bar.Panels.Item(1).Text)
        Dim texts As String = ""
        ' For Each yields the panels in the order they were added, each with its Text readable.
        For Each panel As Object In bar.Panels
            texts &= panel.Text & ";"
        Next
        Assert.Equal("Ready;Line 1;", texts)
    End Sub

    <Fact>
    Public Sub ToolTipsBelongToTheirOwnControls()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim tips As Object = kix.ToolTip()
        Dim ok As Object = kix.Button()
        Dim name As Object = kix.TextBox()
        ' Each control keeps its own tip text, and setting the second does not replace the first.
        tips.SetToolTip(ok, "Saves")
        tips.SetToolTip(name, "Your name")
        Assert.Equal("Saves", tips.GetToolTip(ok))
        Assert.Equal("Your name", tips.GetToolTip(name))
    End Sub

    <Fact>
    Public Sub ComboBoxPasteReplacesOnlyTheSelection()
        Dim combo As Object = CreateObject("Kixforms.System").ComboBox()
        combo.Text = "hello world"
        combo.SelectionStart = 6
        combo.SelectionLength = 5
        ' Paste takes the clipboard text and replaces only the selection. With start 6 and length
        ' 5, that is "world" in "hello world".
        Windows.Forms.Clipboard.SetText("there")
        combo.Paste()
        Assert.Equal("hello there", combo.Text)
    End Sub

    <Fact>
    Public Sub WalkingATreeEndsAtTheRootAndTheLastNode()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim tree As Object = kix.TreeView()
        Dim root As Object = tree.Nodes.Add(kix.TreeNode("root"))
        Dim leaf As Object = root.Nodes.Add(kix.TreeNode("leaf"))
        ' Expanding makes the leaf visible. The leaf is then the last visible node, with nothing
        ' after it, and the root is the first, with nothing before it.
        root.Expand()
        Assert.Equal("root", leaf.Parent.Text)
        Assert.Null(root.Parent)
        Assert.Null(leaf.NextVisibleNode)
        Assert.Null(root.PrevVisibleNode)
    End Sub

    <Fact>
    Public Sub AFormWithoutButtonsOwnerOrParentGivesNothing()
        Dim form As Object = CreateObject("Kixforms.System").Form()
        ' A fresh form with nothing assigned gives Nothing for all four of these properties.
        Assert.Null(form.AcceptButton)
        Assert.Null(form.CancelButton)
        Assert.Null(form.Owner)
        Assert.Null(form.Parent)
    End Sub

End Class
