Imports Xunit

''' <summary>
''' Parts that failed to bind or attach before the library compiled as a whole.
''' </summary>
Public Class LibraryTests

    <Fact>
    Public Sub ProductNameIsTheAssemblyTitle()
        ' The product name is compared with a fixed title.
        Assert.Equal("Kixforms", New Kixforms.Application().ProductName)
    End Sub

    <Fact>
    Public Sub DialogsActOnTheirOwnDialog()
        Dim folders As New Kixforms.FolderBrowserDialog()
        folders.Description = "Pick one"
        Assert.Equal("Pick one", folders.Description)
        ' The font is read from a dialog that was never shown, and its native font must not be
        ' Nothing.
        Assert.NotNull(New Kixforms.FontDialog().Font.Detach())
        Dim files As New Kixforms.SaveFileDialog()
        ' Each value set on a dialog is read back from that same dialog.
        files.Filter = "Text|*.txt"
        files.CheckFileExists = True
        Assert.Equal("Text|*.txt", files.Filter)
        Assert.True(files.CheckFileExists)
    End Sub

    <Fact>
    Public Sub BitmapSurvivesBase64()
        ' A 3 × 2 bitmap goes to Base64 text and back into a new bitmap, and only the size is
        ' compared.
        Dim bitmap As Kixforms.Bitmap = New Kixforms.Bitmap().FromSize(New Kixforms.Size(3, 2))
        Dim copy As Kixforms.Bitmap = New Kixforms.Bitmap().FromBase64String(bitmap.ToBase64String())
        Assert.Equal(3, copy.Width)
        Assert.Equal(2, copy.Height)
    End Sub

    <Fact>
    Public Sub ColumnTypeGivenByName()
        ' The type name is given in lower case and comes back in the framework's casing, so the
        ' lookup ignores case.
        Assert.Equal("System.Int32", New Kixforms.DataColumn("Age", "system.int32").DataType)
    End Sub

    ''' <summary>From a timer tick, types into the modal dialog's text box when typed is given, then presses its button.</summary>
    Private Shared Sub Answer(ByVal button As String, Optional ByVal typed As String = Nothing)
        ' The WinForms timer ticks through the message loop, which the modal dialog keeps running,
        ' so it fires while Show blocks. On the first tick that finds a modal form, it disposes
        ' itself, fills any text box when typed is given, and clicks the control whose text
        ' matches the caption, casting that control to Button.
        Dim timer As New Windows.Forms.Timer()
        timer.Interval = 50
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                    If Not dialog.Modal Then Continue For
                    timer.Dispose()
                    For Each control As Windows.Forms.Control In dialog.Controls
                        If typed IsNot Nothing AndAlso TypeOf control Is Windows.Forms.TextBox Then control.Text = typed
                        If control.Text = button Then CType(control, Windows.Forms.Button).PerformClick()
                    Next
                    Return
                Next
            End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub MessageBoxAndInputBoxGiveTheAnswer()
        Dim kix As Object = CreateObject("Kixforms.System")
        Answer("No")
        ' Answer is armed before each Show because Show does not return until the dialog closes.
        ' Clicking No gives DialogResult.No.
        Assert.Equal(Windows.Forms.DialogResult.No, kix.MessageBox().Show("Save?", "Editor", Windows.Forms.MessageBoxButtons.YesNo))
        Answer("OK", "Alice")
        Assert.Equal("Alice", kix.InputBox().Show("Name?", "Editor", "Bob"))
        ' Cancel gives an empty string, even though text was typed and a default was supplied.
        Answer("Cancel", "Carol")
        Assert.Equal("", kix.InputBox().Show("Name?", "Editor", "Bob"))
    End Sub

    <Fact>
    Public Sub MathEnvironmentVersionAndTypeMatchTheFramework()
        Dim kix As Object = CreateObject("Kixforms.System")
        ' Round(2.5) must give 2 under round-half-to-even, matching the framework's ToEven result.
        Assert.Equal(Global.System.Math.Round(2.5, MidpointRounding.ToEven), kix.Math().Round(2.5))
        Dim version As Object = kix.Environment().Version
        ' The version is compared both as text and by its Major number.
        Assert.Equal(Global.System.Environment.Version.ToString(), version.ToString())
        Assert.Equal(Global.System.Environment.Version.Major, version.Major)
        Assert.Equal(GetType(String).Name, kix.Type("System.String").Name)
    End Sub

End Class
