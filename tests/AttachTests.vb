Imports Xunit

''' <summary>
''' Objects a script makes with a parameterless New wrap a live control, and container events
''' reach the script.
''' </summary>
Public Class AttachTests

    <Fact>
    Public Sub ListViewQueuesItsSelection()
        ' Runs before anything is queued. The assertions compare the first code that DoEvents
        ' returns, so they rely on nothing from an earlier test still waiting.
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim list As Object = kix.ListView()
        list.Columns.Add(kix.ColumnHeader("Name", 100))
        list.Items.Add(kix.ListViewItem("one"))
        list.Items.Add(kix.ListViewItem("two"))
        list.SelectedIndexChanged = "OnSelect()"
        form.Controls.Add(list)
        form.Show()
        ' Index 1 is the second item added, so the selection handler's code comes back and
        ' SelectedItems(0) reads "two".
        list.Items(1).Selected = True
        Assert.Equal("OnSelect()", form.DoEvents(False))
        Assert.Equal("two", list.SelectedItems(0).Text)
        form.Hide()
    End Sub

    <Fact>
    Public Sub UpDownAndScrollBarQueueValueChangesAndAreFound()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim amount As Object = kix.NumericUpDown()
        Dim scroll As Object = kix.VScrollBar()
        amount.Name = "Amount"
        scroll.Name = "Scroll"
        amount.ValueChanged = "OnAmount()"
        scroll.ValueChanged = "OnScroll()"
        form.Controls.Add(amount)
        form.Controls.Add(scroll)
        amount.Value = 5
        scroll.Value = 7
        ' Codes come back in the order the values changed, amount first and then scroll.
        Assert.Equal("OnAmount()", form.DoEvents(False))
        Assert.Equal("OnScroll()", form.DoEvents(False))
        Assert.Equal(7, scroll.Value)
        ' FindControl is given lowercase names while Name was set as "Amount" and "Scroll", and
        ' Assert.Same demands the very wrapper the script created, not a new one.
        Assert.Same(amount, form.FindControl("amount"))
        Assert.Same(scroll, form.FindControl("scroll"))
    End Sub

    <Fact>
    Public Sub DataGridTakesTheScriptsColumnStyle()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim table As Object = kix.DataTable("People")
        table.Columns.Add(kix.DataColumn("Name"))
        Dim column As Object = kix.DataGridColumnStyle()
        column.MappingName = "Name"
        column.HeaderText = "Full name"
        Dim style As Object = kix.DataGridTableStyle()
        style.MappingName = "People"
        style.GridColumnStyles.Add(column)
        Dim grid As Object = kix.DataGrid()
        grid.TableStyles.Add(style)
        grid.DataSource = table
        form.Controls.Add(grid)
        form.Show()
        ' Detach exposes the framework grid, so this checks that the script's column style reached
        ' it. The header text is kept, and a non-null PropertyDescriptor shows the style is bound
        ' to the table's Name column after Show.
        Dim shown As Global.System.Windows.Forms.DataGridColumnStyle =
            CType(grid.Detach(), Global.System.Windows.Forms.DataGrid).TableStyles("People").GridColumnStyles("Name")
        Assert.Equal("Full name", shown.HeaderText)
        Assert.NotNull(shown.PropertyDescriptor)
        form.Hide()
    End Sub

    <Fact>
    Public Sub PanelHandsTheAddedControlToTheScript()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim panel As Object = kix.Panel()
        Dim label As Object = kix.Label()
        panel.ControlAdded = "OnAdded()"
        panel.Controls.Add(label)
        ' The panel sits in no form, so the queued code is read through the Application object.
        ' The event arguments must carry the same label wrapper the script added.
        Assert.Equal("OnAdded()", kix.Application().DoEvents(False))
        Assert.Same(label, panel.ControlAddedEventArgs.Control)
    End Sub

End Class
