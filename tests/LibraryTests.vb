Imports Xunit

''' <summary>
''' Parts that failed to bind or attach before the library compiled as a whole.
''' </summary>
Public Class LibraryTests

    <Fact>
    Public Sub ProductNameIsTheAssemblyTitle()
        Assert.Equal("Kixforms", New Kixforms.Application().ProductName)
    End Sub

    <Fact>
    Public Sub DialogsActOnTheirOwnDialog()
        Dim folders As New Kixforms.FolderBrowserDialog()
        folders.Description = "Pick one"
        Assert.Equal("Pick one", folders.Description)
        Assert.NotNull(New Kixforms.FontDialog().Font.Detach())
        Dim files As New Kixforms.SaveFileDialog()
        files.Filter = "Text|*.txt"
        files.CheckFileExists = True
        Assert.Equal("Text|*.txt", files.Filter)
        Assert.True(files.CheckFileExists)
    End Sub

    <Fact>
    Public Sub BitmapSurvivesBase64()
        Dim bitmap As Kixforms.Bitmap = New Kixforms.Bitmap().FromSize(New Kixforms.Size(3, 2))
        Dim copy As Kixforms.Bitmap = New Kixforms.Bitmap().FromBase64String(bitmap.ToBase64String())
        Assert.Equal(3, copy.Width)
        Assert.Equal(2, copy.Height)
    End Sub

    <Fact>
    Public Sub ColumnTypeGivenByName()
        Assert.Equal("System.Int32", New Kixforms.DataColumn("Age", "system.int32").DataType)
    End Sub

End Class
