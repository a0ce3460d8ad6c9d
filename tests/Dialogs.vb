' Answers the dialogs that the code under test opens, so that no test waits on one: each message
' box or open-file dialog takes the next answer (a DialogResult, or the paths to choose), and a
' message box with no answer left takes OK. It returns the text of every message box shown.
' The tests run one at a time, so that each answers only its own dialogs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Dialogs
    Public Function Answer(action As Action, ParamArray answers() As Object) As List(Of String)
        Dim shown As New List(Of String)
        Dim queue As New Queue(Of Object)(answers)
        Dim all = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "MessageBoxForm" And f.Visible Then
                        shown.Add(f.GetType().GetField("msgbox_text", all).GetValue(f))
                        f.DialogResult = If(queue.Count > 0, queue.Dequeue(), DialogResult.OK)
                        Exit For
                    ElseIf f.GetType().Name = "DialogForm" And f.Visible Then
                        Dim dialog = f.GetType().GetField("owner", all).GetValue(f)
                        Dim field = Function(name As String) GetType(FileDialog).GetField(name, all).GetValue(dialog)
                        Dim files As String() = queue.Dequeue()
                        field("fileNameComboBox").Text = Path.GetDirectoryName(files(0))
                        field("openSaveButton").PerformClick()
                        field("fileNameComboBox").Text = """" & String.Join(""" """, files.Select(AddressOf Path.GetFileName)) & """"
                        field("openSaveButton").PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return shown
    End Function
End Module
