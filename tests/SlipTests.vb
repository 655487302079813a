Imports Xunit

''' <summary>
''' Members that threw or gave a wrong value on good input, used as a script uses them.
''' </summary>
Public Class SlipTests

    ''' <summary>Waits up to five seconds for a condition, so no blocking call can wait forever.</summary>
    Private Shared Function Soon(ByVal condition As Func(Of Boolean)) As Boolean
        ' The deadline is five seconds ahead on the local clock, and the condition is polled every
        ' 10 ms. A final check means a condition that turns true right at the deadline still
        ' counts. The result is False if the condition never came true.
        Dim deadline As Date = Now.AddSeconds(5)
        Do Until condition() OrElse Now > deadline
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    <Fact>
    Public Sub EncodingNamesReadBack()
        ' All three UTF-8 names read utf-8, and the display name matches the framework's.
        Dim utf8 As Object = CreateObject("Kixforms.System").Encoding().UTF8
        Assert.Equal("utf-8", utf8.WebName)
        Assert.Equal("utf-8", utf8.BodyName)
        Assert.Equal("utf-8", utf8.HeaderName)
        Assert.Equal(Text.Encoding.UTF8.EncodingName, utf8.EncodingName)
    End Sub

    <Fact>
    Public Sub TcpClientConnectsByIpAddressAndExchangesBytes()
        Dim kix As Object = CreateObject("Kixforms.System")
        ' Port 0 makes the system choose a free port. That port is read, released, and then used
        ' for the library's listener.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Dim address As Object = kix.IpAddress().Parse("127.0.0.1")
        Dim listener As Object = kix.TCPListener(address, port)
        listener.Start()
        Dim client As Object = kix.TCPClient()
        Try
            ' This first connect passes the library's IpAddress object, while the client further
            ' down passes a host string.
            client.Connect(address, port)
            ' AcceptTCPclient blocks, so it is called only once Pending shows a queued connection,
            ' and Soon bounds that wait.
            Assert.True(Soon(Function() listener.Pending()))
            Dim served As Object = listener.AcceptTCPclient()
            Dim utf8 As Object = kix.Encoding().UTF8
            ' The string hi is two bytes in UTF-8, so offset 0 and count 2 send all of it.
            client.GetStream().Write(utf8.GetBytes("hi"), 0, 2)
            Dim stream As Object = served.GetStream()
            Assert.True(Soon(Function() stream.DataAvailable))
            ' Read is called with an offset and a count, and its result is decoded directly, so
            ' the wrapper returns the bytes it read.
            Assert.Equal("hi", utf8.GetString(stream.Read(0, 2)))
            served.Close()
            ' This client is built with a host name and connected by host string and port. The
            ' listener only needs to show it as pending, and it is never accepted.
            Dim named As Object = kix.TCPClient("127.0.0.1")
            named.Connect("127.0.0.1", port)
            Assert.True(Soon(Function() listener.Pending()))
            named.Close()
        Finally
            ' Finally closes the first client and stops the listener even when an assertion above
            ' fails.
            client.Close()
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SortedListReadByKeyAndByForEach()
        Dim list As Object = CreateObject("Kixforms.System").SortedList()
        ' The keys are added out of order. For Each yields them in key order, so they join to ab,
        ' and each entry's Value sums to 1 + 2 = 3.
        list.Add("b", 2)
        list.Add("a", 1)
        Assert.Equal(2, list.Item("b"))
        Dim keys As String = ""
        Dim total As Integer = 0
        For Each entry As Object In list
            keys &= entry.Key
            total += entry.Value
        Next
        Assert.Equal("ab", keys)
        Assert.Equal(3, total)
    End Sub

    <Fact>
    Public Sub ToolBarButtonPartialPushSetAndRead()
        Dim button As Object = CreateObject("Kixforms.System").ToolBarButton("B")
        ' The value set is read back from the same button.
        button.PartialPush = True
        Assert.True(button.PartialPush)
    End Sub

    ''' <summary>Runs the list box's own DrawItem handler for row 0 on a bitmap and gives back the pixels.</summary>
    Private Shared Function DrawnRow(ByVal box As Kixforms.ListBox) As String
        Dim native As Windows.Forms.ListBox = box.Detach()
        ' The bitmap is 120 pixels wide and one item high. After the handler draws row 0 with no
        ' state, the pixels are saved as PNG in Base64, so two drawings compare as strings.
        Using bitmap As New Drawing.Bitmap(120, native.ItemHeight), g As Drawing.Graphics = Drawing.Graphics.FromImage(bitmap)
            EventLoopTests.Raise(native, "OnDrawItem", New Windows.Forms.DrawItemEventArgs(g, native.Font, New Drawing.Rectangle(0, 0, 120, native.ItemHeight), 0, Windows.Forms.DrawItemState.None))
            Dim png As New IO.MemoryStream()
            bitmap.Save(png, Drawing.Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(png.ToArray())
        End Using
    End Function

    <Fact>
    Public Sub BoundListBoxDrawsTheDisplayMemberText()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim table As Object = kix.DataTable()
        table.Columns.AddItem("Name")
        Dim row As Object = table.NewRow()
        row.Item("Name") = "Alice"
        table.Rows.Add(row)
        Dim bound As Object = kix.ListBox()
        Dim plain As Object = kix.ListBox()
        Dim form As Object = kix.Form()
        form.Controls.Add(bound)
        form.Controls.Add(plain)
        ' DisplayMember picks the Name column, and the bound box must draw row 0 pixel for pixel
        ' the same as a plain box holding the same text.
        bound.DataSource = table
        bound.DisplayMember = "Name"
        plain.Items.Add("Alice")
        Assert.Equal(DrawnRow(plain), DrawnRow(bound))
    End Sub

    <Fact>
    Public Sub SizeConvertsToAndFromText()
        Dim button As Object = CreateObject("Kixforms.System").Button()
        button.Size = CreateObject("Kixforms.System").Size(40, 20)
        ' The wrapper's Size property is read through TypeDescriptor and converted with its
        ' converter, as a property grid would do it.
        Dim size As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(button)("Size")
        Dim output As New IO.StringWriter()
        Dim saved As IO.TextWriter = Console.Out
        ' Console output is captured during both conversions and must stay empty. Finally restores
        ' the original writer even if a conversion throws.
        Console.SetOut(output)
        Try
            ' The converter writes width and height as 40, 20 and reads 30, 10 back the same way.
            Assert.Equal("40, 20", size.Converter.ConvertToString(size.GetValue(button)))
            size.SetValue(button, size.Converter.ConvertFromString("30, 10"))
        Finally
            Console.SetOut(saved)
        End Try
        Assert.Equal(30, button.Size.Width)
        Assert.Equal(10, button.Size.Height)
        Assert.Equal("", output.ToString())
    End Sub

    <Fact>
    Public Sub ItemSettersReplaceTheShownItem()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim list As Object = kix.ListBox()
        Dim combo As Object = kix.ComboBox()
        Dim bar As Object = kix.StatusBar()
        Dim tools As Object = kix.ToolBar()
        Dim item As Object = kix.ListViewItem("a")
        ' The list box and the combo box item collections get the same checks: adding two items
        ' and replacing index 1 with c.
        For Each collection As Object In {list.Items, combo.Items}
            collection.Add("a")
            collection.Add("b")
            collection.Item(1) = "c"
            Assert.Equal("c", collection.Item(1))
        Next
        bar.Panels.Add(kix.StatusBarPanel("a"))
        bar.Panels.Item(0) = kix.StatusBarPanel("c")
        tools.Buttons.Add(kix.ToolBarButton("a"))
        tools.Buttons.Item(0) = kix.ToolBarButton("c")
        item.SubItems.Add(kix.ListViewSubItem("b"))
        item.SubItems.Item(1) = kix.ListViewSubItem("c")
        ' The checks run on the native controls, so each replacement must reach the shown item and
        ' not only the wrapper.
        Assert.Equal("c", CType(combo.Detach(), Windows.Forms.ComboBox).Items(1))
        Assert.Equal("c", CType(bar.Detach(), Windows.Forms.StatusBar).Panels(0).Text)
        Assert.Equal("c", CType(tools.Detach(), Windows.Forms.ToolBar).Buttons(0).Text)
        Assert.Equal("c", CType(item.Detach(), Windows.Forms.ListViewItem).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub BoundListBoxGivesBackTheLibrarysTable()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim table As Object = kix.DataTable()
        table.Columns.AddItem("Name")
        table.Rows.Add(table.NewRow())
        Dim list As Object = kix.ListBox()
        list.DataSource = table
        Dim source As Object = list.DataSource
        ' The getter returns the library's DataTable wrapper rather than the native table it
        ' binds, and that wrapper still sees the one row.
        Assert.IsType(Of Kixforms.DataTable)(source)
        Assert.Equal(1, source.Rows.Count)
    End Sub

End Class
