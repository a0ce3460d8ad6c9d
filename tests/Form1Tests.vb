' Each job through Form1's own handlers, on a form that has loaded as the program starts it.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh random temp folder,
    ''' which Dispose deletes with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' Copies are written here under the source file's name; Dispose leaves this folder alone, so
    ''' each test deletes the copies it checks.
    ''' </summary>
    Private ReadOnly output As String = Path.Combine(Application.StartupPath, "生成文件")
    Private ReadOnly form As New Form1
    ''' <summary>
    ''' Initializers run in order, so the form exists before Answer shows it; the load-time message
    ''' box gets OK, and its text is kept for the load test.
    ''' </summary>
    Private ReadOnly shownAtLoad As List(Of String) = Answer(AddressOf form.Show)

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    Private Function FilePaths() As String()
        ' Reads Form1's private filePaths field, which holds the full paths behind the list box.
        Return GetType(Form1).GetField("filePaths", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
    End Function

    ' A workbook in its name's format with the two default sheet names and a third sheet "数据"
    ' holding "keep" in A1.
    Private Function MakeBook(name As String) As String
        ' CType gives If one common type; "a.xlsx" does not end in ".xls", so it gets the XSSF
        ' format.
        Dim book As IWorkbook = If(name.EndsWith(".xls"), New HSSFWorkbook, CType(New XSSFWorkbook, IWorkbook))
        book.CreateSheet("1-桩号点位随机")
        book.CreateSheet("盘质量(勿动)")
        book.CreateSheet("数据").CreateRow(0).CreateCell(0).SetCellValue("keep")
        Dim target = Path.Combine(folder, name)
        Using stream As New FileStream(target, FileMode.Create)
            book.Write(stream)
        End Using
        Return target
    End Function

    ' Makes each named workbook and chooses it with 选择文件, in a dialog of its own.
    Private Function Choose(ParamArray names() As String) As String()
        Dim files = names.Select(AddressOf MakeBook).ToArray()
        For Each file In files
            ' CObj keeps the one-path array as a single answer; passed bare, the array would fill
            ' the ParamArray and each path would become its own answer.
            Answer(AddressOf form.Button3.PerformClick, CObj({file}))
        Next
        Return files
    End Function

    <Fact>
    Public Sub LoadWarnsThenShowsTheWindow()
        Assert.Equal({"请仔细核对所要删除的表格，以免误删！"}, shownAtLoad)
        Assert.True(form.Visible)
        Assert.Equal("批量删除sheet", form.Text)
    End Sub

    <Fact>
    Public Sub StartDeletesBothNamedSheetsFromEachFileAndCountsThem()
        Dim files = {MakeBook("a.xlsx"), MakeBook("b.xls")}
        Dim originals = files.Select(AddressOf File.ReadAllBytes).ToList()
        ' Both files are chosen in one dialog, so one answer holds both paths.
        Answer(AddressOf form.Button3.PerformClick, CObj(files))
        ' RichTextBox1 and RichTextBox2 start with the two default sheet names; the count rises
        ' once per file, here to two.
        Assert.Equal({"已经完成所有的2次替换"}, Answer(AddressOf form.Button1.PerformClick))
        For i = 0 To 1
            Dim copy = Path.Combine(output, Path.GetFileName(files(i)))
            Using stream = File.OpenRead(copy)
                Dim book = WorkbookFactory.Create(stream)
                Assert.IsType(If(i = 0, GetType(XSSFWorkbook), GetType(HSSFWorkbook)), book)
                ' Of the three sheets, only "数据" should remain, with its cell intact.
                Assert.Equal(1, book.NumberOfSheets)
                Assert.Equal("keep", book.GetSheet("数据").GetRow(0).GetCell(0).StringCellValue)
            End Using
            File.Delete(copy)
            ' The copy is changed, but the chosen file keeps its bytes.
            Assert.Equal(originals(i), File.ReadAllBytes(files(i)))
        Next
    End Sub

    <Fact>
    Public Sub DeleteSheetsMakesNoCopyOfAMissingFileOrWithoutAFirstName()
        Directory.CreateDirectory(output)
        Dim missing = Path.Combine(folder, "missing.xlsx")
        Dim result As Integer
        ' Called directly with an empty second name, a missing file gives one message holding its
        ' full path and a count of zero.
        Assert.Equal({"未找到" & missing & "文件"}, Answer(Sub() result = 删除sheet.DeleteSheets(missing, "1-桩号点位随机", "")))
        Assert.Equal(0, result)
        Assert.False(File.Exists(Path.Combine(output, "missing.xlsx")))

        Dim given = Choose("c.xlsx", "d.xls")
        Dim originals = given.Select(AddressOf File.ReadAllBytes).ToList()
        form.RichTextBox1.Clear()
        ' With the first name empty, each of the two files is refused with its own message before
        ' the total of zero.
        Assert.Equal({"未输入sheet表", "未输入sheet表", "已经完成所有的0次替换"}, Answer(AddressOf form.Button1.PerformClick))
        For i = 0 To 1
            Assert.False(File.Exists(Path.Combine(output, Path.GetFileName(given(i)))))
            Assert.Equal(originals(i), File.ReadAllBytes(given(i)))
        Next
    End Sub

    <Fact>
    Public Sub AFileThatLacksANamedSheetIsClosedUnchangedAndTheNextStartWorksOnItsOwnFile()
        Dim lacking = Choose("a.xlsx")(0)
        Dim original = File.ReadAllBytes(lacking)
        form.RichTextBox2.Text = "无此表"
        ' The stub's Sheets throws for a missing name, and the handler lets the exception through;
        ' the file on disk keeps its bytes.
        Assert.Throws(Of Runtime.InteropServices.COMException)(AddressOf form.Button1.PerformClick)
        Assert.Equal(original, File.ReadAllBytes(lacking))
        ' Clears the list so the next Start sees only b.xls; its message gets OK.
        Answer(AddressOf form.Button4.PerformClick)
        form.RichTextBox2.Text = "盘质量(勿动)"
        Choose("b.xls")
        Assert.Equal({"已经完成所有的1次替换"}, Answer(AddressOf form.Button1.PerformClick))
        Dim copy = Path.Combine(output, "b.xls")
        Using stream = File.OpenRead(copy)
            ' b.xls had three sheets; both named ones are deleted, leaving one.
            Assert.Equal(1, WorkbookFactory.Create(stream).NumberOfSheets)
        End Using
        File.Delete(copy)
    End Sub

    <Fact>
    Public Sub ChoosingTwiceKeepsBothChoicesInTheListsOrder()
        Dim files = Choose("b.xlsx", "a.xls")
        ' The list shows file names only, in the order chosen, while filePaths keeps the full
        ' paths in that same order.
        Assert.Equal({"b.xlsx", "a.xls"}, form.ListBox1.Items.Cast(Of String))
        Assert.Equal(files, FilePaths())
    End Sub

    <Fact>
    Public Sub StartAndRenameFindNoFileBeforeAChoiceOrAfterClearingFiles()
        Assert.Equal({"已经完成所有的0次替换"}, Answer(AddressOf form.Button1.PerformClick))
        ' Renaming with no file chosen must not throw.
        form.Button6.PerformClick()
        Choose("a.xlsx")
        Assert.Equal({"文件清除完成"}, Answer(AddressOf form.Button4.PerformClick))
        Assert.Empty(form.ListBox1.Items)
        Assert.Empty(FilePaths())
        Assert.Equal({"已经完成所有的0次替换"}, Answer(AddressOf form.Button1.PerformClick))
        form.Button6.PerformClick()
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
        Choose(Path.Combine("old-dir", "old1.xlsx"), Path.Combine("old-dir", "keep.xlsx"), Path.Combine("old-dir", "old-old.xls"))
        form.RichTextBox1.Text = "old"
        form.RichTextBox2.Text = "new"
        form.Button6.PerformClick()
        ' Every "old" in a file name is replaced, so "old-old.xls" changes twice; "keep.xlsx"
        ' stays, and the folder "old-dir" keeps its name. Sorting ordinally makes the check
        ' independent of listing order.
        Assert.Equal({"keep.xlsx", "new-new.xls", "new1.xlsx"}, Directory.GetFiles(dir).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name, StringComparer.Ordinal))
        ' filePaths follows the renames and keeps the order of choice.
        Assert.Equal({"new1.xlsx", "keep.xlsx", "new-new.xls"}.Select(Function(name) Path.Combine(dir, name)), FilePaths())
    End Sub

    <Fact>
    Public Sub QuitClosesTheWindowOnlyWhenAnsweredOK()
        ' Cancel leaves the window open; only OK closes it.
        Assert.Equal({"是否退出程序"}, Answer(AddressOf form.Button2.PerformClick, DialogResult.Cancel))
        Assert.True(form.Visible)
        Answer(AddressOf form.Button2.PerformClick, DialogResult.OK)
        Assert.False(form.Visible)
        Application.DoEvents() ' takes the quit message that Application.Exit leaves for the next loop
    End Sub
End Class
