Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

' 开始 (Button1): Button1_Click hands each chosen file to 删除sheet.WordReplace.
Public Class StartButtonTests
    Implements IDisposable
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly output As String = Path.Combine(Application.StartupPath, "生成文件")

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    ' A workbook with the two default sheet names and a third sheet "数据" holding "keep" in A1.
    Private Function MakeBook(name As String, book As IWorkbook) As String
        book.CreateSheet("1-桩号点位随机")
        book.CreateSheet("盘质量(勿动)")
        book.CreateSheet("数据").CreateRow(0).CreateCell(0).SetCellValue("keep")
        Dim target = Path.Combine(folder, name)
        Using stream As New FileStream(target, FileMode.Create)
            book.Write(stream)
        End Using
        Return target
    End Function

    <Fact>
    Public Sub DeletesBothNamedSheetsFromEachFileAndCountsThem()
        Dim files = {MakeBook("a.xlsx", New XSSFWorkbook), MakeBook("b.xls", New HSSFWorkbook)}
        Dim originals = files.Select(Function(f) File.ReadAllBytes(f)).ToList()
        Using form As New Form1
            Answer(AddressOf form.Show)
            Answer(AddressOf form.Button3.PerformClick, CObj(files))
            Assert.Equal({"已经完成所有的2次替换"}, Answer(AddressOf form.Button1.PerformClick))
        End Using
        For i = 0 To 1
            Dim copy = Path.Combine(output, Path.GetFileName(files(i)))
            Using stream = File.OpenRead(copy)
                Dim book = WorkbookFactory.Create(stream)
                Assert.IsType(If(i = 0, GetType(XSSFWorkbook), GetType(HSSFWorkbook)), book)
                Assert.Equal(1, book.NumberOfSheets)
                Assert.Equal("keep", book.GetSheet("数据").GetRow(0).GetCell(0).StringCellValue)
            End Using
            File.Delete(copy)
            Assert.Equal(originals(i), File.ReadAllBytes(files(i)))
        Next
    End Sub

    <Fact>
    Public Sub WordReplaceMakesNoCopyOfAMissingFileOrWithoutAFirstName()
        Directory.CreateDirectory(output)
        Dim missing = Path.Combine(folder, "missing.xlsx")
        Dim result As Integer
        Assert.Equal({"未找到" & missing & "文件"}, Answer(Sub() result = 删除sheet.WordReplace(missing, "1-桩号点位随机", "")))
        Assert.Equal(0, result)
        Assert.False(File.Exists(Path.Combine(output, "missing.xlsx")))

        Dim given = MakeBook("c.xlsx", New XSSFWorkbook)
        Dim original = File.ReadAllBytes(given)
        Assert.Equal({"未输入sheet表"}, Answer(Sub() 删除sheet.WordReplace(given, "", "盘质量(勿动)")))
        Assert.False(File.Exists(Path.Combine(output, "c.xlsx")))
        Assert.Equal(original, File.ReadAllBytes(given))
    End Sub
End Class
