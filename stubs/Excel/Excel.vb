' Excel stand-in: Excel, the host program the report screens export through by COM, can't be had
' here, so this plain class, compiled into FenveTo, answers CreateObject("EXCEL.APPLICATION") by
' its ProgId (Mono's CreateObject takes a class of the calling program whose ProgId fits). It has
' only what frmAnalyser, frmAnalyser2, frmanlyser03 and frmAnalyser4 call, late-bound:
' Workbooks.Open(template), DisplayAlerts, Worksheets("Sheet1"), Range("A1").Value = text,
' SaveAs(file), Close() and Quit(). NPOI (HSSF) does the work: the template .xls is read, the
' cells given are written as text, and the workbook is saved as an .xls under the new name.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Util

Namespace Excel

    <Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As New Workbooks

        ' Nothing runs apart from this program, so there is nothing to end.
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(ByVal fileName As String) As Workbook
            Using file As New IO.FileStream(fileName.Replace("\", IO.Path.DirectorySeparatorChar), IO.FileMode.Open, IO.FileAccess.Read)
                Return New Workbook With {.Book = New HSSFWorkbook(file)}
            End Using
        End Function
    End Class

    Public Class Workbook
        Friend Book As HSSFWorkbook

        Public ReadOnly Property Worksheets(ByVal name As String) As Worksheet
            Get
                Return New Worksheet With {.Sheet = Book.GetSheet(name)}
            End Get
        End Property

        Public Sub SaveAs(ByVal fileName As String)
            Using file As New IO.FileStream(fileName, IO.FileMode.Create)
                Book.Write(file)
            End Using
        End Sub

        Public Sub Close()
            Book = Nothing
        End Sub
    End Class

    Public Class Worksheet
        Friend Sheet As NPOI.SS.UserModel.ISheet

        Public ReadOnly Property Range(ByVal address As String) As Range
            Get
                Return New Range With {.Sheet = Sheet, .Cell = New CellReference(address)}
            End Get
        End Property
    End Class

    Public Class Range
        Friend Sheet As NPOI.SS.UserModel.ISheet
        Friend Cell As CellReference

        Public WriteOnly Property Value As Object
            Set(ByVal text As Object)
                Dim row = If(Sheet.GetRow(Cell.Row), Sheet.CreateRow(Cell.Row))
                row.CreateCell(Cell.Col).SetCellValue(CStr(text))
            End Set
        End Property
    End Class

End Namespace
