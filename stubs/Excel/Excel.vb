' Stand-in for Excel (Microsoft.Office.Interop.Excel), a COM automation server that this machine
' can't have. Excel is not rebuilt: only the members that src/Form1.vb calls are here, and they
' hand the file work on to NPOI, so that a real .xls or .xlsx is read, changed and written.

Public Class Application
    Public Property Visible As Boolean
    Public ReadOnly Property Workbooks As New Workbooks

    ' The workbook opened last, of those still open.
    Public ReadOnly Property ActiveWorkbook As Workbook
        Get
            Return Workbooks.Opened.LastOrDefault()
        End Get
    End Property

    ' Closes every open workbook without saving and ends Excel: the object opens no file again.
    Public Sub Quit()
        Workbooks.Opened.Clear()
        Workbooks.Ended = True
    End Sub
End Class

Public Class Workbooks
    Friend ReadOnly Opened As New List(Of Workbook)
    Friend Ended As Boolean

    Public Function Open(FileName As String) As Workbook
        If Ended Then Throw New COMException("The RPC server is unavailable.")
        Dim book As New Workbook(Me, FileName)
        Opened.Add(book)
        Return book
    End Function

    ' Counts from 1, as Excel does.
    Default Public ReadOnly Property Item(Index As Integer) As Workbook
        Get
            Return Opened(Index - 1)
        End Get
    End Property
End Class

Public Class Workbook
    Private ReadOnly owner As Workbooks
    Private path As String
    Friend ReadOnly Book As IWorkbook
    Friend Changed As Boolean

    Friend Sub New(owner As Workbooks, FileName As String)
        Me.owner = owner
        path = System.IO.Path.GetFullPath(FileName)
        Using stream As New MemoryStream(File.ReadAllBytes(path))
            Book = WorkbookFactory.Create(stream)
        End Using
    End Sub

    Public ReadOnly Property Sheets(Name As String) As Worksheet
        Get
            If Book.GetSheetIndex(Name) < 0 Then Throw New COMException("No sheet named " & Name & ".")
            Return New Worksheet With {.Parent = Me, .Name = Name}
        End Get
    End Property

    ' Writes in the workbook's own format; the workbook then stands at the new path.
    Public Sub SaveAs(FileName As String)
        path = System.IO.Path.GetFullPath(FileName)
        Using stream As New FileStream(path, FileMode.Create)
            Book.Write(stream)
        End Using
        Changed = False
    End Sub

    ' Saves to the current path only when asked and when something changed since the last save.
    Public Sub Close(SaveChanges As Boolean)
        If SaveChanges AndAlso Changed Then SaveAs(path)
        owner.Opened.Remove(Me)
    End Sub
End Class

Public Class Worksheet
    Friend Parent As Workbook
    Friend Name As String

    Public Sub Delete()
        Dim book = Parent.Book
        If book.NumberOfSheets = 1 Then Throw New COMException("A workbook must contain at least one visible worksheet.")
        book.RemoveSheetAt(book.GetSheetIndex(Name))
        Parent.Changed = True
    End Sub
End Class
