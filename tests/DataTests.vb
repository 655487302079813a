Imports Xunit

''' <summary>
''' Tables, columns, rows and data sets as a script fills, sorts, walks and saves them.
''' </summary>
Public Class DataTests

    ''' <summary>A table with column N and one row for each value, changes accepted.</summary>
    Private Shared Function Numbers(ByVal kix As Object, ByVal ParamArray values() As Integer) As Object
        ' The table is built from the wrapper's DataTable and DataColumn, then each value becomes
        ' a new row in column N, in the order given.
        Dim table As Object = kix.DataTable("Numbers")
        table.Columns.Add(kix.DataColumn("N", "System.Int32"))
        For Each value As Integer In values
            Dim row As Object = table.NewRow()
            row.Item("N") = value
            table.Rows.Add(row)
        Next
        ' Accepting changes marks every added row Unchanged. A later Delete then leaves the row in
        ' the table as Deleted instead of removing it, and the sort test relies on that.
        table.AcceptChanges()
        Return table
    End Function

    <Fact>
    Public Sub SortOrdersRowsKeepsThemOnABadExpressionAndKeepsPendingDeletions()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim table As Object = Numbers(kix, 3, 1, 2)
        ' Row 0 holds 3. Detach gives the native row, and because that row is Unchanged, Delete
        ' only marks it Deleted, so the table keeps three rows.
        table.Rows.Item(0).Detach().Delete()
        table.Sort("N")
        Dim native As Data.DataTable = table.Detach()
        ' After sorting on N, the two live rows come first as 1 then 2, and the deleted row sits
        ' last while still being counted.
        Assert.Equal(3, native.Rows.Count)
        Assert.Equal(1, native.Rows(0)("N"))
        Assert.Equal(2, native.Rows(1)("N"))
        Assert.Equal(Data.DataRowState.Deleted, native.Rows(2).RowState)
        ' Sorting on a column that does not exist must throw, and the native table must still hold
        ' all three rows afterwards.
        Assert.ThrowsAny(Of Exception)(Sub() table.Sort("Missing"))
        Assert.Equal(3, native.Rows.Count)
    End Sub

    <Fact>
    Public Sub ColumnsAndItemsAreFoundByAShortIndex()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim table As Object = Numbers(kix, 7)
        ' The index is passed as a Short, and the test expects it to be taken as position 0,
        ' giving column N and then the value 7.
        Assert.Equal("N", table.Column(CShort(0)).ColumnName)
        Assert.Equal(7, table.Rows.Item(0).Item(CShort(0)).Value)
    End Sub

    ''' <summary>Counts the rounds of a For Each nested in another over the same collection.</summary>
    Private Shared Function Pairs(ByVal collection As Object) As Integer
        ' The function name serves as the result and starts at zero. With n items the count is n ×
        ' n only if the inner For Each gets its own enumerator instead of sharing the outer one;
        ' for example, 2 items give 4.
        For Each outer As Object In collection
            For Each inner As Object In collection
                Pairs += 1
            Next
        Next
    End Function

    <Fact>
    Public Sub NestedLoopsOverOneCollectionSeeEveryPair()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim table As Object = Numbers(kix, 1, 2)
        ' A second column M makes two columns, so 2 × 2 = 4 rounds, the same count as the two-item
        ' list below.
        table.Columns.AddItem("M")
        Assert.Equal(4, Pairs(table.Columns))
        Dim list As Object = kix.ArrayList()
        list.Add("a")
        list.Add("b")
        Assert.Equal(4, Pairs(list))
    End Sub

    <Fact>
    Public Sub DataSetReadsBackTheFileItWrote()
        Dim kix As Object = CreateObject("Kixforms.System")
        Dim written As Object = kix.DataSet()
        written.Tables.Add(Numbers(kix, 5, 6))
        ' GetTempFileName creates an empty file. WriteXml fills it, ReadXml loads it into a fresh
        ' set, and the file is deleted before the row count is checked.
        Dim path As String = Global.System.IO.Path.GetTempFileName()
        written.WriteXml(path)
        Dim read As Object = kix.DataSet()
        read.ReadXml(path)
        Global.System.IO.File.Delete(path)
        Assert.Equal(2, read.Tables.Item(0).Rows.Count)
    End Sub

End Class
