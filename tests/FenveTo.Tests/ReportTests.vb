' The report screens, each opened from frmMain: their searches by date, number, amount and shift,
' the totals of frmSumary, and the Excel export of the rows shown (through the Excel stand-in).
Public Class ReportTests
    Private Const A As String = "01001234567", B As String = "01112223334", C As String = "01225556667"
    Private ReadOnly D1 As Date = #3/20/2026#, D2 As Date = #3/21/2026#
    Private Const Charges As String = "etel, edate, emony, kcode, etype, sheeft"
    Private Const Messages As String = "telnum, edate, emony, ecomp, smstxt, sheeft"
    ' What a search by D1, by C, by 30 and by shift 5 shows: numbers and count.
    Private Const FoundAll As String = A & "," & B & " 2 | " & C & " 1 | " & B & " 1 | " & A & "," & C & " 2"

    Public Sub SalesMessagesSearchAndExportNumbersWithoutMessage()
        AddRows("chargedone", Charges)
        Dim f = OpenReport("incomesms", Messages, "btnMain03")
        Exec("delete from incomesms where telnum = ?", B)
        Dim shown = Searches(f, "50")
        Check(shown = A & " 1 | " & C & " 1 | " & A & " 1 | " & A & "," & C & " 2", "messages by date, number, amount, shift: " & shown)
        Check(Forms.frmAnalyser.lblCount.Text = "1" AndAlso Export(f, "A") = B, "B, charged on the date without a message, counted and exported")
    End Sub

    Public Sub SuccessfulOperationsSearchAndExport()
        Dim f = OpenReport("chargedone", Charges, "btnAnlyser2")
        Dim shown = Searches(f, "30")
        Check(shown = FoundAll, "operations by date, number, amount, shift: " & shown)
        Check(Forms.frmAnalyser2.lblMony.Text = "70" AndAlso Export(f, "I") = "الرقم," & A & "," & C, "the shift's total and its rows exported under the template's header")
    End Sub

    Public Sub FailedOperationsSearchAndExport()
        Dim f = OpenReport("FaultDone", Charges, "btnAnlyser3")
        Dim shown = Searches(f, Nothing)
        Check(shown = A & "," & B & " 2 | " & C & " 1 | " & A & "," & C & " 2", "failures by date, number, shift: " & shown)
        Check(Export(f, "I") = "الرقم," & A & "," & C, "the shown rows exported")
    End Sub

    Public Sub DeletedOperationsSearchAndExport()
        Dim f = OpenReport("wantednumsDel", Charges, "btnAnlyser4")
        Dim shown = Searches(f, "30")
        Check(shown = FoundAll AndAlso Export(f, "H") = "الرقم," & A & "," & C, "deleted by date, number, amount, shift: " & shown & "; the shown rows exported")
    End Sub

    Public Sub PurchaseMessagesSearch()
        Dim shown = Searches(OpenReport("ImpSms", Messages, "btnImpSms"), "30")
        Check(shown = FoundAll, "purchases by date, number, amount, shift: " & shown)
        Forms.frmImpSms.txtTelNum.Text = C.Substring(3, 6)
        Forms.frmImpSms.btnTelNum.PerformClick()
        Check(Forms.frmImpSms.lblC01.Text = "1", "a part of a number finds it")
    End Sub

    Public Sub SummaryTotalsByDateAndShift()
        AddRows("chargedone", Charges)
        AddRows("ImpSms", Messages)
        Exec("update chargedone set emonyval = emony + 5")
        LogIn()
        Forms.frmMain.btnMain05.PerformClick()
        Dim f = Forms.frmSumary
        f.BDate.Value = D1
        f.btnSaveUsb.PerformClick()
        Check(f.txtSM.Text = "50" AndAlso f.txtWV.Text = "30" AndAlso f.txtSE.Text = "" AndAlso f.txtTT.Text = "80" AndAlso f.txtTT2.Text = "90" AndAlso f.txtTTB.Text = "80", "the date's totals")
        f.txtSheeft.Text = "5"
        f.btnSheeft.PerformClick()
        Check(f.txtSM.Text = "50" AndAlso f.txtWV.Text = "" AndAlso f.txtSE.Text = "20" AndAlso f.txtST.Text = "70" AndAlso f.txtTEB.Text = "20" AndAlso f.txtTTB.Text = "70", "the shift's totals")
    End Sub

    ' Rows A (D1, 50, carrier 1, type 1, shift 5), B (D1, 30, carrier 2, type 2, shift 6) and
    ' C (D2, 20, carrier 3, type 1, shift 5), in the given columns of the table.
    Private Sub AddRows(ByVal table As String, ByVal columns As String)
        Dim sql As String = "insert into " & table & " (" & columns & ", etime, ename, euser) values (?, ?, ?, ?, ?, ?, '10:00:00', 'Ali', 'admin')"
        Exec(sql, A, D1, 50, 1, 1, 5)
        Exec(sql, B, D1, 30, 2, 2, 6)
        Exec(sql, C, D2, 20, 3, 1, 5)
    End Sub

    ' Adds the rows to the report's table, logs in and opens the report from its menu button.
    Private Function OpenReport(ByVal table As String, ByVal columns As String, ByVal menuButton As String) As Form
        AddRows(table, columns)
        LogIn()
        CType(Forms.frmMain.Controls.Find(menuButton, True).First, Button).PerformClick()
        Pump(300)
        Return Application.OpenForms.Cast(Of Form).Last
    End Function

    ' Searches a report screen as a user would: by the date D1, by the number C, by an amount on D1
    ' (when given) and by shift 5. Gives, for each, the numbers the grid shows and the count label.
    Private Function Searches(ByVal f As Form, ByVal amount As String) As String
        Dim shown As New List(Of String)
        Dim find = Function(name As String) As Object
                       Return f.Controls.Find(name, True).First
                   End Function
        Dim look = Sub(button As Button)
                       button.PerformClick()
                       Pump(300)
                       Dim grid = AllControls(f).OfType(Of DataGridView).First
                       shown.Add(String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value)) & " " & find("lblC01").Text)
                   End Sub
        find("BDate").Value = D1
        look(find("btnEdate"))
        find("txtTelNum").Text = C
        look(find("btnTelNum"))
        If amount IsNot Nothing Then
            find("txtTelNum").Text = amount
            look(find("btnTelNum"))
        End If
        find("txtSheeft").Text = "5"
        look(find("btnSheeft"))
        Return String.Join(" | ", shown)
    End Function

    ' Exports through the screen's button, answering Mono's save dialog (a form with no name) with a
    ' file in the test folder and Save; gives the column of the saved sheet, row by row.
    Private Function Export(ByVal f As Form, ByVal column As String) As String
        Dim saved As String = Path.Combine(Dir, "export.xls")
        File.Delete(saved)
        Handlers("") = Sub(dialog)
                           Dim all = AllControls(dialog)
                           all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = saved
                           all.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                       End Sub
        CType(f.Controls.Find("btnExp1", True).First, Button).PerformClick()
        Pump(500)
        Using file As New FileStream(saved, FileMode.Open)
            Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(file).GetSheet("Sheet1")
            Return String.Join(",", Enumerable.Range(0, sheet.LastRowNum + 1).Select(Function(i) sheet.GetRow(i).GetCell(Asc(column) - Asc("A")).StringCellValue))
        End Using
    End Function

    Private Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Class
