Imports Xunit
Imports Forms = System.Windows.Forms

''' <summary>
''' The data of an event reaches the script, and the script's answer is applied.
''' </summary>
Public Class EventDataTests

    ''' <summary>Edits a node's label the way a user does: open the edit box, type, finish.</summary>
    Private Shared Sub EditLabel(ByVal tree As Object, ByVal node As Object, ByVal text As String)
        ' BeginEdit opens the tree's label edit box as a child control of the TreeView. The loop
        ' finds that TextBox and sets its text, and EndEdit(False) commits the edit, which raises
        ' AfterLabelEdit.
        Dim native As Forms.TreeNode = node.Detach()
        native.BeginEdit()
        For Each child As Forms.Control In CType(tree.Detach(), Forms.TreeView).Controls
            If TypeOf child Is Forms.TextBox Then child.Text = text
        Next
        native.EndEdit(False)
    End Sub

    <Fact>
    Public Sub LabelEditReachesTheScriptWhichMayCancelIt()
        ' Queued codes left by earlier tests are drained, so the code read below is this test's
        ' own.
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim form As Object = kix.Form()
        Dim tree As Object = kix.TreeView()
        Dim node As Object = kix.TreeNode("old")
        tree.LabelEdit = True
        tree.Nodes.Add(node)
        tree.AfterLabelEdit = "OnEdited()"
        form.Controls.Add(tree)
        form.Show()
        EditLabel(tree, node, "new")
        ' DoEvents(False) returns the queued code without waiting. The args show the proposed
        ' label while the node still has its old text.
        Assert.Equal("OnEdited()", form.DoEvents(False))
        Assert.Equal("new", tree.AfterLabelEditEventArgs.Label)
        Assert.Equal("old", tree.AfterLabelEditEventArgs.Node.Text)
        ' Setting CancelEdit on the kept args is the script's answer, and it is applied on the
        ' next DoEvents call. That call returns the second edit's code with the label back to old.
        ' The call after it finds nothing queued and applies the uncancelled second edit.
        tree.AfterLabelEditEventArgs.CancelEdit = True
        EditLabel(tree, node, "newer")
        Assert.Equal("OnEdited()", form.DoEvents(False))
        Assert.Equal("old", node.Text)
        Assert.Equal("", form.DoEvents(False))
        Assert.Equal("newer", node.Text)
        form.Hide()
    End Sub

    <Fact>
    Public Sub ColumnClickTellsWhichColumn()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim list As Object = kix.ListView()
        list.Columns.Add(kix.ColumnHeader("Name"))
        list.Columns.Add(kix.ColumnHeader("Size"))
        list.ColumnClick = "OnSort()"
        ' OnColumnClick is raised directly with column index 1, the Size header, just as a header
        ' click would raise it.
        EventLoopTests.Raise(list.Detach(), "OnColumnClick", New Forms.ColumnClickEventArgs(1))
        ' The list is on no form, so its code is read through the Application object's DoEvents.
        Assert.Equal("OnSort()", kix.Application().DoEvents(False))
        Assert.Equal(1, list.ColumnClickEventArgs.Column)
    End Sub

    <Fact>
    Public Sub MenuItemPopupCodeComesBack()
        EventLoopTests.Drain()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim item As Object = kix.MenuItem("File")
        item.Popup = "OnFileMenu()"
        ' OnPopup is raised on a menu item that belongs to no menu. Popup carries no data, so
        ' EventArgs.Empty is passed.
        EventLoopTests.Raise(item.Detach(), "OnPopup", Global.System.EventArgs.Empty)
        Assert.Equal("OnFileMenu()", kix.Application().DoEvents(False))
    End Sub

    <Fact>
    Public Sub PropertyGridGivesBackTheObjectSet()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim grid As Object = kix.PropertyGrid()
        Dim button As Object = kix.Button()
        grid.SelectedObject = button
        ' Same rather than Equal: the getter must hand back the very wrapper that was set.
        Assert.Same(button, grid.SelectedObject)
    End Sub

End Class
