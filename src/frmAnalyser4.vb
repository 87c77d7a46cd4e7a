''' <summary>
''' Searches the wantednumsdel table through the CData object opened on load, shows the matching
''' rows in dataViewGrid2 with a row count and a money total, and exports the shown grid to an Excel
''' workbook built from a template. The search buttons and Enter-key handlers each choose a query
''' mode and pass it to GetAllSmsfromDB. That method also reads the radio buttons to narrow results
''' by etype and kcode. Reset must run (it runs on Load) before any search, because objData is only
''' created there. Export depends on lblC01, which holds the count from the last search.
''' </summary>
Public Class frmAnalyser4
    Dim objDataTable As DataTable
    ''' <summary>
    ''' Holds the raw result of the most recent query and is replaced on every search; the grid is
    ''' fed from a separate table built out of it.
    ''' </summary>
    Dim objDataTabletemp As DataTable
    Dim objDataTabletemp2 As DataTable
    ''' <summary>
    ''' Database wrapper created in Reset on the data file under the startup folder; every query in
    ''' this form goes through it.
    ''' </summary>
    Dim objData As CData
    Dim objData2 As CData
    Dim objDatatrades As CData
    ''' <summary>
    ''' Shows the SFD save dialog with an .xls filter and the suggested name, and returns the chosen
    ''' path. It returns "" when the dialog is cancelled or the path has two characters or fewer,
    ''' and btnExp1 treats "" as a reason to stop.
    ''' </summary>
    Private Function OpensaveAs(ByVal tempFilename As String) As String
        On Error Resume Next
        With SFD
            .Title = "Save File AS"
            .Filter = "Excel - (*.xls)|*.xls"
            .FilterIndex = 1
            .FileName = tempFilename
            If (.ShowDialog() = DialogResult.OK) Then
                If (Len(.FileName) > 2) Then
                    OpensaveAs = .FileName
                    Exit Function
                End If
            End If
            OpensaveAs = ""
        End With
    End Function
    ''' <summary>
    ''' Releases an Excel COM object and then forces a collection. Both Try and Catch set the ByVal
    ''' parameter to Nothing, so Finally always takes the full GC.Collect plus
    ''' WaitForPendingFinalizers branch. The caller's own variable is left unchanged.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
            MessageBox.Show("Clean Up Memory Error\n" + ex.ToString())
        Finally
            If obj IsNot Nothing Then
                Dim i As Integer = GC.GetGeneration(obj)
                GC.Collect(i)
            Else
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recreates objData on the application's data file; any error is skipped, leaving objData as
    ''' it was.
    ''' </summary>
    Private Sub Reset()
        On Error Resume Next
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub
    ''' <summary>
    ''' Runs one of five queries chosen by eflage: 1 exact etel, 2 the date in BDate (eeDB unused),
    ''' 4 etel containing eeDB, 5 the BDate date plus emony equal to Val(eeDB), 6 sheeft equal to
    ''' Val(eeDB). Any other mode leaves an empty table, so the grid is cleared and the count shows
    ''' 0.
    ''' </summary>
    Private Sub GetAllSmsfromDB(eeDB As String, eflage As Integer)
        On Error Resume Next
        Dim rowCTR As Integer
        Dim myTable As System.Data.DataTable = New System.Data.DataTable("temp")
        Dim objrow As DataRow
        ' These eight columns are addressed by index later: the coloring loop reads columns 3 and
        ' 4, and the export writes columns 7 down to 0 into A to H.
        myTable.Columns.Add("الرقم")
        myTable.Columns.Add("تاريخ الطلب", GetType(DateTime))
        myTable.Columns.Add("المبلغ")
        myTable.Columns.Add("الشركة")
        myTable.Columns.Add("نوع العملية")
        myTable.Columns.Add("الوقت")
        myTable.Columns.Add("العميل")
        myTable.Columns.Add("مسلسل")
        Dim count As Integer = 0
        lblMony.Text = "0"
        Dim sqlstr As String = ""
        ' The first checked button in this order wins. If none is checked, sqlstr stays empty and
        ' all types and kcodes match. etype 1 and 2 and kcode 1 to 3 are the same codes that are
        ' turned into labels below.
        If (RBM.Checked = True) Then
            sqlstr = " and etype = 1  and val(kcode) = 1 "
        ElseIf (RBV.Checked = True) Then
            sqlstr = " and etype = 1  and val(kcode) = 2 "
        ElseIf (RBE.Checked = True) Then
            sqlstr = " and etype = 1  and val(kcode) = 3 "

        ElseIf (RBMW.Checked = True) Then
            sqlstr = " and etype = 2  and val(kcode) = 1 "
        ElseIf (RBVW.Checked = True) Then
            sqlstr = " and etype = 2  and val(kcode) = 2 "
        ElseIf (RBEW.Checked = True) Then
            sqlstr = " and etype = 2  and val(kcode) = 3 "
        End If

        objDataTabletemp = New DataTable
        If (eflage = 1) Then
            ' Single quotes are doubled so a quote typed in the text box stays inside the string
            ' literal.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM wantednumsdel where  etel =  '" & eeDB.Replace("'", "''") & "' " & sqlstr & "  ")
        ElseIf (eflage = 2) Then
            ' Access-style #MM/dd/yyyy# date literal; InvariantCulture keeps the separators fixed
            ' whatever the machine's regional settings are.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM wantednumsdel where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & sqlstr & "")
        ElseIf (eflage = 4) Then
            ' Access LIKE uses * as its wildcard, so input 12345 matches any etel containing 12345
            ' anywhere.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM wantednumsdel where  etel like  '*" & eeDB.Replace("'", "''") & "*' " & sqlstr & "  order by rid")
        ElseIf (eflage = 5) Then
            ' Val reads the leading number, so "0150" becomes 150 and "12a" becomes 12; formatting
            ' with InvariantCulture keeps a "." decimal point in the SQL.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM wantednumsdel where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  and emony = " & Val(eeDB).ToString(Globalization.CultureInfo.InvariantCulture) & sqlstr & "  order by rid")
        ElseIf (eflage = 6) Then
            ' Compared as a number without quotes, so text that Val cannot read becomes 0.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM wantednumsdel where  sheeft = " & Val(eeDB) & sqlstr & "  order by rid")
        End If
        If (objDataTabletemp.Rows.Count > 0) Then
            For rowCTR = 0 To objDataTabletemp.Rows.Count - 1
                objrow = myTable.NewRow()
                objrow(0) = objDataTabletemp.Rows(rowCTR).Item("etel")
                objrow(1) = Format(objDataTabletemp.Rows(rowCTR).Item("edate"), "yyyy/MM/dd")
                objrow(2) = Val(objDataTabletemp.Rows(rowCTR).Item("emony"))
                ' The running total lives in the label text and is re-read with Val on each row.
                ' For example, amounts 10 and 25.5 give "10" and then "35.5". Invariant formatting
                ' keeps the "." that Val expects.
                lblMony.Text = (Val(lblMony.Text) + Val(objDataTabletemp.Rows(rowCTR).Item("emony"))).ToString(Globalization.CultureInfo.InvariantCulture)
                ' A kcode outside 1 to 3, or an etype outside 1 and 2, leaves that cell empty, so
                ' the row gets no color.
                If (Val(objDataTabletemp.Rows(rowCTR).Item("kcode")) = 1) Then
                    objrow(3) = "موبينيل"
                ElseIf (Val(objDataTabletemp.Rows(rowCTR).Item("kcode")) = 2) Then
                    objrow(3) = "فودافون"
                ElseIf (Val(objDataTabletemp.Rows(rowCTR).Item("kcode")) = 3) Then
                    objrow(3) = "اتصالات"
                End If
                If (Val(objDataTabletemp.Rows(rowCTR).Item("etype")) = 1) Then
                    objrow(4) = "قطاعى"
                ElseIf (Val(objDataTabletemp.Rows(rowCTR).Item("etype")) = 2) Then
                    objrow(4) = "جملة"
                End If
                objrow(5) = objDataTabletemp.Rows(rowCTR).Item("etime")
                objrow(6) = objDataTabletemp.Rows(rowCTR).Item("ename")
                count = count + 1
                ' Serial number starting at 1, in query order; this is the first column written by
                ' the export.
                objrow(7) = count
                myTable.Rows.Add(objrow)
                objrow = Nothing
            Next
        End If
        ' The export button reads this label to decide whether there is anything to export.
        lblC01.Text = objDataTabletemp.Rows.Count
        dataViewGrid2.DataSource = myTable
        dataViewGrid2.Columns(0).Width = 100
        dataViewGrid2.Columns(1).Width = 100
        dataViewGrid2.Columns(2).Width = 80
        dataViewGrid2.Columns(3).Width = 80
        dataViewGrid2.Columns(4).Width = 80
        dataViewGrid2.Columns(5).Width = 80
        dataViewGrid2.Columns(6).Width = 150
        dataViewGrid2.Columns(7).Width = 50
        ' Colors each whole row: the text color follows the kcode label in column 3, and rows with
        ' etype 1 get a background fill. The comparisons only work if the strings match the labels
        ' assigned above exactly.
        For rowCTR = 0 To dataViewGrid2.RowCount - 1

            If (dataViewGrid2.Item(3, rowCTR).Value = "موبينيل") Then
                For i = 0 To 7
                    dataViewGrid2.Item(i, rowCTR).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf (dataViewGrid2.Item(3, rowCTR).Value = "فودافون") Then
                For i = 0 To 7
                    dataViewGrid2.Item(i, rowCTR).Style.ForeColor = Color.Red
                Next
            ElseIf (dataViewGrid2.Item(3, rowCTR).Value = "اتصالات") Then
                For i = 0 To 7
                    dataViewGrid2.Item(i, rowCTR).Style.ForeColor = Color.DarkGreen
                Next
            End If
            If (dataViewGrid2.Item(4, rowCTR).Value = "قطاعى") Then
                For i = 0 To 7
                    dataViewGrid2.Item(i, rowCTR).Style.BackColor = Color.PaleGoldenrod
                Next
            End If
        Next
    End Sub

    Private Sub frmAnalyser4_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Reset()
    End Sub

    Private Sub btnEdate_Click(sender As System.Object, e As System.EventArgs) Handles btnEdate.Click
        On Error Resume Next
        ' Mode 2 takes the date from BDate, so the first argument has no effect.
        GetAllSmsfromDB("ff", 2)
    End Sub

    Private Sub btnTelNum_Click(sender As System.Object, e As System.EventArgs) Handles btnTelNum.Click
        On Error Resume Next
        If (txtTelNum.Text.Trim.Length = 0) Then
            MsgBox("حدد رقم  او مبلغ معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
        Else
            ' Routing by trimmed length: exactly 11 characters searches for that exact number, 4
            ' or fewer searches for an amount on the BDate date, and anything else searches for a
            ' partial number. For example, "250" finds amount 250 on that date, and "01234" finds
            ' numbers containing 01234.
            If (txtTelNum.Text.Trim.Length = 11) Then
                GetAllSmsfromDB(txtTelNum.Text.Trim, 1)
            ElseIf (txtTelNum.Text.Trim.Length <= 4) Then
                GetAllSmsfromDB(txtTelNum.Text.Trim, 5)
            ElseIf (txtTelNum.Text.Trim.Length > 4) Then
                GetAllSmsfromDB(txtTelNum.Text.Trim, 4)
            End If
        End If
    End Sub

    Private Sub txtTelNum_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next
        ' Character 13 is Enter; it runs the same search as the button, but only when the box is
        ' not blank.
        If (Asc(e.KeyChar) = 13) Then
            If (txtTelNum.Text.Trim.Length > 0) Then
                btnTelNum_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnExp1_Click(sender As System.Object, e As System.EventArgs) Handles btnExp1.Click
        Dim savefile As String = ""
        Dim tempFilename As String
        Dim excelApp As Object
        Dim excelWrkbk As Object
        Dim myWSheet As Object
        Dim c1 As Double = 0
        Dim iexel As Integer = 0
        Dim CurrentRowNumInExcelSheet_First As Double = 2 'Declares starting row in excel sheet

        ' lblC01 holds the row count from the last search; 0 or no search means there is nothing
        ' to export.
        If (Val(lblC01.Text) <= 0) Then
            MsgBox(" لا توجد بيانات لكى تقوم بتصديرها", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' Suggested name such as Out_3_5 for the fifth of March; it always has more than two
        ' characters, so the dialog always opens.
        tempFilename = "Out_" & (Today.Month).ToString & "_" & (Today.Day).ToString
        If (Len(tempFilename) > 2) Then
            savefile = OpensaveAs(tempFilename)
        Else
            Exit Sub
        End If

        If (savefile = "") Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        ' Excel is late-bound through Object, so no interop reference is needed. The template
        ' xq2.xls is opened and then saved under the chosen path with SaveAs, so the template file
        ' itself is not written to.
        excelApp = CreateObject("EXCEL.APPLICATION")
        excelWrkbk = excelApp.Workbooks.Open(Application.StartupPath & "\creports\xq2.xls")
        ' With alerts off, SaveAs replaces an existing file at that path without asking.
        excelApp.DisplayAlerts = False
        myWSheet = excelWrkbk.Worksheets("Sheet1")

        For iexel = 0 To dataViewGrid2.RowCount - 1
            ' Grid columns are written in reverse, serial first, starting at sheet row 2 below the
            ' template's header row.
            myWSheet.Range("A" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(7, iexel).Value.ToString
            myWSheet.Range("B" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(6, iexel).Value.ToString
            myWSheet.Range("C" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(5, iexel).Value.ToString
            myWSheet.Range("D" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(4, iexel).Value.ToString
            myWSheet.Range("E" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(3, iexel).Value.ToString
            myWSheet.Range("F" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(2, iexel).Value.ToString
            myWSheet.Range("G" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(1, iexel).Value.ToString
            myWSheet.Range("H" & CurrentRowNumInExcelSheet_First.ToString).Value = dataViewGrid2.Item(0, iexel).Value.ToString

            CurrentRowNumInExcelSheet_First = CurrentRowNumInExcelSheet_First + 1
            ' Keeps the form responsive while many rows are written.
            Application.DoEvents()
            c1 = c1 + 1
        Next
        ' The row counter goes above 2 only after at least one grid row has been written.
        If (CurrentRowNumInExcelSheet_First > 2) Then
            excelWrkbk.SaveAs(savefile)
        Else
            MsgBox("لا توجد اى خطوط ", MsgBoxStyle.Critical, "نجم المبيعات")
        End If
        ' The workbook is closed and Excel is quit before the COM references are released, so no
        ' Excel process stays open after the export.
        excelWrkbk.Close()
        excelApp.Quit()
        releaseObject(excelApp)
        releaseObject(excelWrkbk)
        releaseObject(myWSheet)
        excelApp = Nothing
        Me.Cursor = Cursors.Default
        If (CurrentRowNumInExcelSheet_First > 2) Then
            MsgBox("تم تصدير جميع البيانات بنجاح", MsgBoxStyle.Information, "نجم المبيعات")
        End If
    End Sub

    Private Sub txtSheeft_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSheeft.KeyPress
        ' Enter in the shift box runs the shift search, but only when the box has text.
        If (Asc(e.KeyChar) = 13) Then
            If (txtSheeft.Text.Trim.Length > 0) Then
                btnSheeft_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnSheeft_Click(sender As System.Object, e As System.EventArgs) Handles btnSheeft.Click
        If (txtSheeft.Text.Trim.Length = 0) Then
            MsgBox("حدد رقم شيفت معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
        Else
            If (txtSheeft.Text.Trim.Length > 0) Then
                ' Mode 6 matches the sheeft column against the number typed in the box.
                GetAllSmsfromDB(txtSheeft.Text.Trim, 6)
            End If
        End If
    End Sub

    Private Sub txtSheeft_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSheeft.TextChanged

    End Sub
End Class
