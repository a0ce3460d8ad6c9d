Imports Microsoft.Office.Interop
Public Class Form1
    Dim key As String
    Dim value As String
    '获取文件的路径，
    Dim filePaths() As String = {}
    Dim num As Integer = 0
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The returned array includes this process, so an upper bound above 0 means another copy
        ' is already running.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            MessageBox.Show("程序已经运行了")
            End
        End If
        MsgBox("请仔细核对所要删除的表格，以免误删！")
    End Sub

    '退出'
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If MsgBox("是否退出程序", vbOKCancel) = MsgBoxResult.Ok Then
            Application.Exit()
        End If
    End Sub

    '选择文件'
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim dlg_File As New OpenFileDialog
        dlg_File.Filter = "文本文件(*.xls)(*.xlsx)|*.xls;*.xlsx|所有文件(*.*)|*.*"
        dlg_File.Multiselect = True

        If dlg_File.ShowDialog = DialogResult.OK Then
            '文件选择框添加文件'
            If dlg_File.FileName <> "" Then
                Dim rec() As String
                rec = dlg_File.SafeFileNames
                For i = 0 To rec.Length - 1
                    ListBox1.Items.Add(rec(i))
                    ReDim Preserve filePaths(ListBox1.Items.Count - 1)
                    filePaths(ListBox1.Items.Count - 1) = dlg_File.FileNames(i)
                Next
            End If
        End If
    End Sub

    '清楚文件'
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ListBox1.Items.Clear()
        filePaths = {}
        MsgBox("文件清除完成")

    End Sub

    '清除excel表名称'
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        RichTextBox1.Clear()
        MsgBox("sheet表名清除完成")

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    '开始删除sheet表'
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        key = RichTextBox1.Text
        value = RichTextBox2.Text
        ' Does nothing if the folder exists. Copies keep only the source file name, so same-named
        ' inputs from different folders map to one output path.
        IO.Directory.CreateDirectory(Application.StartupPath & "\生成文件")
        ' filePaths holds the full paths of the files in ListBox1 and is empty while none is
        ' chosen.
        num = 0
        For i = 0 To filePaths.Length - 1
            num += 删除sheet.DeleteSheets(filePaths(i), key, value)
        Next
        MsgBox("已经完成所有的" & num & "次替换")
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub RichTextBox2_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox2.TextChanged

    End Sub

    '文件替换'
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        key = RichTextBox1.Text
        value = RichTextBox2.Text

        For i = 0 To filePaths.Length - 1
            ' Replace acts on every match in the file name and keeps the folder: key "a", value "b"
            ' turns "D:\a\a1.xls" into "D:\a\b1.xls".
            Dim newPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(filePaths(i)), Replace(IO.Path.GetFileName(filePaths(i)), key, value))
            If newPath <> filePaths(i) Then Rename(filePaths(i), newPath)
            filePaths(i) = newPath
        Next
    End Sub
End Class

Module 删除sheet

    '打开excel  
    Dim AppXls As Excel.Application
    '对整个excel文件进行操作，打开工作薄  
    Dim AppWorkBook As Excel.Workbook
    '对单个sheet页进行操作，一个excel可以有多个sheet  
    Dim AppSheet As New Excel.Worksheet

    ''' <summary>
    ''' Runs once, on the first call into the module.
    ''' </summary>
    Sub New()
        AppXls = New Excel.Application
        AppXls.Visible = False
    End Sub

    '打开FileName文件，删除指定的sheet表后另存到生成文件夹
    Function DeleteSheets(FileName As String, SheetName1 As String, SheetName2 As String) As Integer
        '判断文件名是否为空  
        If Dir(FileName, 0) = "" Then
            MsgBox("未找到" + FileName + "文件")
            ' Returns 0, and the caller goes on with the next file.
            Exit Function
        End If
        ' Quit ends Excel, so each file after the first starts it anew.
        If AppXls Is Nothing Then AppXls = New Excel.Application
        '打开文件  
        AppXls.Workbooks.Open(FileName)
        Try
            ' The second name is used only together with a first one; a second name with an empty
            ' first falls to the Else branch.
            If SheetName1 <> "" And SheetName2 = "" Then
                ' Workbooks(1) is the file just opened: every run closes its workbook before it ends.
                AppWorkBook = AppXls.Workbooks(1)
                ' Looking up a sheet by name throws if the workbook has no sheet of that name.
                AppSheet = AppWorkBook.Sheets(SheetName1)
                AppSheet.Delete()

            ElseIf SheetName1 <> "" And SheetName2 <> "" Then
                AppWorkBook = AppXls.Workbooks(1)
                AppSheet = AppWorkBook.Sheets(SheetName1)
                AppSheet.Delete()
                AppSheet = AppWorkBook.Sheets(SheetName2)
                AppSheet.Delete()
            Else
                MsgBox("未输入sheet表")
                AppXls.ActiveWorkbook.Close(True)
                AppXls.Quit()
                AppXls = Nothing
                GC.SuppressFinalize(FileName)
                Exit Function
            End If
        Catch
            ' A sheet name that the file lacks: the file is closed unsaved and Excel ended before
            ' the error goes on, so the next file is not looked up in this one.
            AppXls.ActiveWorkbook.Close(False)
            AppXls.Quit()
            AppXls = Nothing
            Throw
        End Try

        '调用AppWorkBook的saveas方法，生成到指定的文件夹  
        AppWorkBook.SaveAs(Application.StartupPath & "\生成文件\" & System.IO.Path.GetFileName(FileName))
        '退出当前文件
        AppXls.ActiveWorkbook.Close(True)
        '关闭打开的APP，结束excel的进程,要放在Close()后面，不然当前文件无法走到下一步，除非用户手动关闭文件，触发下一步  
        AppXls.Quit()
        AppXls = Nothing
        GC.SuppressFinalize(FileName)
        Return 1
    End Function

End Module
