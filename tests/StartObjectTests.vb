Imports Xunit

''' <summary>
''' A script's path: the start object made by name, everything else made from it, late bound.
''' </summary>
Public Class StartObjectTests

    <Fact>
    Public Sub ScriptBuildsAFormAndGetsTheClickCode()
        ' Earlier queued codes are drained, so the code returned is this click's.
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
        ' Close raises Closing, and its code is returned. Setting Cancel on the kept args and
        ' calling DoEvents again applies the answer, so nothing is returned and the form stays
        ' visible.
        form.Close()
        Assert.Equal("OnClosing()", form.DoEvents())
        form.ClosingEventArgs.Cancel = True
        Assert.Equal("", form.DoEvents(False))
        Assert.True(form.Visible)
        ' Exit closes the form again, and this time Cancel is not set. Closing comes back first,
        ' then Closed, after which the form is no longer visible.
        kix.Application().Exit()
        Assert.Equal("OnClosing()", form.DoEvents(False))
        Assert.Equal("OnClosed()", form.DoEvents(False))
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub ScriptDrawsOnABitmap()
        Dim kix As Object = CreateObject("Kixforms.System")
        ' A 4 × 4 bitmap is cleared to the colour named Red, and its centre pixel is compared with
        ' Color.Red by ARGB value.
        Dim bitmap As Object = kix.Bitmap().FromSize(kix.Size(4, 4))
        kix.Graphics().FromImage(bitmap).Clear(kix.Color().FromName("Red"))
        Assert.Equal(Global.System.Drawing.Color.Red.ToArgb(), CType(bitmap.Detach(), Global.System.Drawing.Bitmap).GetPixel(2, 2).ToArgb())
    End Sub

    <Fact>
    Public Sub ScriptMakesListViewSubItemsListItemsAndGridCells()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim view As Object = kix.ListView()
        view.View = Global.System.Windows.Forms.View.Details
        view.Columns.Add(kix.ColumnHeader("Name"))
        view.Columns.Add(kix.ColumnHeader("Size"))
        For Each name As String In {"a", "b"}
            ' Items.Add returns the item it added, so its SubItems can be reached in the same
            ' statement. Each row gets a sub item named after it with 1 appended.
            view.Items.Add(kix.ListViewItem(name)).SubItems.Add(kix.ListViewSubItem(name & "1"))
        Next
        Dim list As Object = kix.ListBox()
        list.Items.Add(kix.ListItem("First", 1))
        ' With the first argument left out, the item has no text, so the box shows its value 2 as
        ' text.
        list.Items.Add(kix.ListItem(, 2))
        Dim table As Object = kix.DataTable()
        table.Columns.AddItem("N")
        table.Rows.Add(table.NewRow())
        table.Rows.Add(table.NewRow())
        Dim grid As Object = kix.DataGrid()
        grid.DataSource = table
        form.Controls.Add(view)
        form.Controls.Add(list)
        form.Controls.Add(grid)
        form.Show()
        Dim shown As Global.System.Windows.Forms.ListView = view.Detach()
        Assert.Equal("b1", shown.Items(1).SubItems(1).Text)
        Assert.Equal("a1", shown.Items(0).SubItems(1).Text)
        Dim box As Global.System.Windows.Forms.ListBox = list.Detach()
        Assert.Equal("First", box.GetItemText(box.Items(0)))
        Assert.Equal("2", box.GetItemText(box.Items(1)))
        ' The item added between BeginUpdate and EndUpdate still lands in the native list, at
        ' index 2.
        list.BeginUpdate()
        list.Items.Add("cherry")
        list.EndUpdate()
        Assert.Equal("cherry", box.Items(2))
        ' DataGridCell(1, 0) is row 1, column 0, so the current row index becomes 1.
        grid.CurrentCell = kix.DataGridCell(1, 0)
        Assert.Equal(1, grid.CurrentRowIndex)
        form.Hide()
    End Sub

End Class
