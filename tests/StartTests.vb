Public Class StartTests
    <Fact>
    Public Sub LoadWarnsThenShowsTheWindow()
        Using form As New Form1
            Dim shown = Answer(AddressOf form.Show)
            Assert.Equal({"请仔细核对所要删除的表格，以免误删！"}, shown)
            Assert.True(form.Visible)
            Assert.Equal("批量删除sheet", form.Text)
        End Using
    End Sub
End Class
