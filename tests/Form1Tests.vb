' 选择文件, 清除文件, 清除sheet, 替换文件名 and 退出, through Form1's own handlers.
Public Class FormButtonTests
    Implements IDisposable

    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly form As New Form1

    Public Sub New()
        Answer(AddressOf form.Show)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    Private Function FilePaths() As String()
        Return GetType(Form1).GetField("filePaths", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
    End Function

    ' Chooses each given file in a dialog of its own.
    Private Function Choose(ParamArray names() As String) As String()
        Dim files = names.Select(Function(name) Path.Combine(folder, name)).ToArray()
        For Each file In files
            IO.File.WriteAllText(file, "")
            Answer(AddressOf form.Button3.PerformClick, CObj({file}))
        Next
        Return files
    End Function

    <Fact>
    Public Sub ChoosingTwiceKeepsBothChoicesInTheListsOrder()
        Dim files = Choose("b.xlsx", "a.xls")
        Assert.Equal({"b.xlsx", "a.xls"}, form.ListBox1.Items.Cast(Of String))
        Assert.Equal(files, FilePaths())
    End Sub

    <Fact>
    Public Sub ClearingFilesEmptiesTheListAndThePaths()
        Choose("a.xlsx")
        Assert.Equal({"文件清除完成"}, Answer(AddressOf form.Button4.PerformClick))
        Assert.Empty(form.ListBox1.Items)
        Assert.Null(FilePaths())
    End Sub

    <Fact>
    Public Sub ClearingSheetEmptiesOnlyTheFirstName()
        Assert.Equal({"sheet表名清除完成"}, Answer(AddressOf form.Button5.PerformClick))
        Assert.Equal("", form.RichTextBox1.Text)
        Assert.Equal("盘质量(勿动)", form.RichTextBox2.Text)
    End Sub

    <Fact>
    Public Sub RenamingReplacesInTheFileNamesInsideTheirFolder()
        Dim dir = Directory.CreateDirectory(Path.Combine(folder, "old-dir")).FullName
        Choose(Path.Combine("old-dir", "old1.xlsx"), Path.Combine("old-dir", "old-old.xls"))
        form.RichTextBox1.Text = "old"
        form.RichTextBox2.Text = "new"
        form.Button6.PerformClick()
        Assert.Equal({"new-new.xls", "new1.xlsx"}, Directory.GetFiles(dir).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub QuitClosesTheWindowOnlyWhenAnsweredOK()
        Assert.Equal({"是否退出程序"}, Answer(AddressOf form.Button2.PerformClick, DialogResult.Cancel))
        Assert.True(form.Visible)
        Answer(AddressOf form.Button2.PerformClick, DialogResult.OK)
        Assert.False(form.Visible)
        Application.DoEvents() ' takes the quit message that Application.Exit leaves for the next loop
    End Sub
End Class
