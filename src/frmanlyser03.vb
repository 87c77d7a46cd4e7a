' Lets the user search FaultDone records through a CData object, show them in a coloured grid and
' export that grid to an Excel workbook. Reset runs on Load and creates objData, which every
' search query uses. The search buttons, and Enter in the phone and shift text boxes, all call
' GetAllSmsfromDB with a mode flag that picks the WHERE clause. That method fills dataViewGrid2,
' lblC01 with the row count and lblMony with the amount total. btnExp1_Click uses lblC01 as its
' gate and reads the grid cells back by index, so an export reflects the last search.
Option Explicit On
Imports System.IO

Public Class frmanlyser03


    Dim objDataTable As DataTable
    ''' <summary>
    ''' Holds the raw result of the latest search; GetAllSmsfromDB replaces it on each call and
    ''' takes lblC01's count from it.
    ''' </summary>
    Dim objDataTabletemp As DataTable
    Dim objDataTabletemp2 As DataTable

    ''' <summary>
    ''' Created by Reset; the only CData instance that GetAllSmsfromDB queries.
    ''' </summary>
    Dim objData As CData
    Dim objData2 As CData
    Dim objDatatrades As CData


    ' Open SaveAs Dialog Box
    Private Function OpensaveAs(ByVal tempFilename As String) As String

        ' Any error here falls through to the empty-string return, which btnExp1_Click treats as a
        ' cancelled save.
        On Error Resume Next
        Me.SFD.Title = "Save File AS"
        Me.SFD.Filter = "Excel - (*.xls)|*.xls"


        Me.SFD.FilterIndex = 1
        Me.SFD.FileName = tempFilename
        If Me.SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A name of two characters or fewer is treated like Cancel and gives "".
            If Len(Me.SFD.FileName) > 2 Then
                OpensaveAs = Me.SFD.FileName
                Exit Function
            End If
        End If
        OpensaveAs = ""

    End Function

    ' Release object references.
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing

        Catch ex As Exception

            obj = Nothing
            MessageBox.Show("Clean Up Memory Error\n" & ex.ToString())
        Finally
            Dim generation As Integer

            ' Both the Try and Catch paths have already set the local obj to Nothing, so the full
            ' GC.Collect with WaitForPendingFinalizers is the branch that runs.
            If (Not obj Is Nothing) Then
                generation = GC.GetGeneration(obj)
                GC.Collect(generation)
            Else
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        End Try
    End Sub

    Private Sub Reset()
        On Error Resume Next

        ' A failure here is not reported, and objData then stays Nothing.
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")

    End Sub

    ''' <summary>
    ''' Queries FaultDone by mode eflage, copies each row into a display table and binds it to
    ''' dataViewGrid2. The modes are: 1 for an exact etel match, 2 for edate equal to BDate's day
    ''' with eeDB ignored, 4 for etel LIKE eeDB, 5 for that day plus emony equal to Val(eeDB), and 6
    ''' for sheeft equal to Val(eeDB). Any other flag runs no query, so the empty table made just
    ''' before is shown.
    ''' </summary>
    Private Sub GetAllSmsfromDB(ByVal eeDB As String, ByVal eflage As Integer)
        On Error Resume Next
        Dim i, Nums As Integer
        Dim strsql As String
        Dim ObjDatatable1 As DataTable
        Dim objNewRow As DataRow
        ' The order of the nine columns matters, because the widths, the colouring and the export
        ' all address them by index: 0 etel, 1 edate, 2 rdate, 3 emony, 4 company label, 5 type
        ' label, 6 etime, 7 ename, 8 running serial.
        ObjDatatable1 = New DataTable("temp")
        ObjDatatable1.Columns.Add("الرقم")
        ObjDatatable1.Columns.Add("تاريخ الطلب", GetType(Date))
        ObjDatatable1.Columns.Add("تاريخ التنفيذ", GetType(Date))
        ObjDatatable1.Columns.Add("المبلغ")
        ObjDatatable1.Columns.Add("الشركة")
        ObjDatatable1.Columns.Add("نوع العملية")
        ObjDatatable1.Columns.Add("الوقت")
        ObjDatatable1.Columns.Add("العميل")
        ObjDatatable1.Columns.Add("مسلسل")
        Nums = 0
        lblMony.Text = "0"
        strsql = ""

        ' The first checked radio button adds an etype (1 or 2) and kcode (1 to 3) filter; if none
        ' is checked, strsql stays empty and no extra filter applies. For example, RBVW appends "
        ' and etype = 2 and val(kcode) = 2 ".
        If (RBM.Checked = True) Then
            strsql = " and etype = 1  and val(kcode) = 1 "
        ElseIf (RBV.Checked = True) Then
            strsql = " and etype = 1  and val(kcode) = 2 "
        ElseIf (RBE.Checked = True) Then
            strsql = " and etype = 1  and val(kcode) = 3 "

        ElseIf (RBMW.Checked = True) Then
            strsql = " and etype = 2  and val(kcode) = 1 "
        ElseIf (RBVW.Checked = True) Then
            strsql = " and etype = 2  and val(kcode) = 2 "
        ElseIf (RBEW.Checked = True) Then
            strsql = " and etype = 2  and val(kcode) = 3 "

        End If

        objDataTabletemp = New DataTable
        If eflage = 1 Then
            ' Single quotes in eeDB are doubled, so the input a'b becomes a''b inside the literal.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM FaultDone where  etel =  '" & Replace(eeDB, "'", "''") & "' " & strsql & "  order by rid")
        ElseIf eflage = 2 Then
            ' The date is written as a #MM/dd/yyyy# literal with the invariant culture, so the
            ' month and day order does not follow the machine's regional settings.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM FaultDone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#  " & strsql & "  order by rid")
        ElseIf eflage = 4 Then
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM FaultDone where  etel like  '" & Replace(eeDB, "'", "''") & "' " & strsql & "  order by rid")
        ElseIf eflage = 5 Then
            ' Val reads leading digits, and invariant formatting keeps a dot separator; for
            ' example, "12.5abc" becomes 12.5.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM FaultDone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#  and emony = " & Val(eeDB).ToString(Globalization.CultureInfo.InvariantCulture) & strsql & "  order by rid")
        ElseIf eflage = 6 Then
            ' Non-numeric input becomes 0, so "abc" searches for sheeft = 0.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM FaultDone where  sheeft = " & CStr(Val(eeDB)) & strsql & "  order by rid")

        End If

        If objDataTabletemp.Rows.Count > 0 Then
            For i = 0 To objDataTabletemp.Rows.Count - 1
                objNewRow = ObjDatatable1.NewRow
                objNewRow.Item(0) = (objDataTabletemp.Rows(i).Item("etel"))
                objNewRow.Item(1) = Format((objDataTabletemp.Rows(i).Item("edate")), "yyyy/MM/dd")
                objNewRow.Item(2) = Format((objDataTabletemp.Rows(i).Item("rdate")), "yyyy/MM/dd")
                objNewRow.Item(3) = Val(objDataTabletemp.Rows(i).Item("emony"))
                ' The label itself holds the running total, starting at "0" above; amounts 10 and
                ' 2.5 leave "12.5".
                lblMony.Text = (Val(lblMony.Text) + Val(objDataTabletemp.Rows(i).Item("emony"))).ToString(Globalization.CultureInfo.InvariantCulture)

                ' kcode 1 to 3 maps to the three company names that the colouring loop below
                ' matches on; any other code leaves the cell empty.
                If (Val(objDataTabletemp.Rows(i).Item("kcode")) = 1) Then
                    objNewRow.Item(4) = "موبينيل"
                ElseIf (Val(objDataTabletemp.Rows(i).Item("kcode")) = 2) Then
                    objNewRow.Item(4) = "فودافون"
                ElseIf (Val(objDataTabletemp.Rows(i).Item("kcode")) = 3) Then
                    objNewRow.Item(4) = "اتصالات"

                End If


                ' etype 1 is labelled retail and 2 wholesale; any other value stays blank.
                If (Val(objDataTabletemp.Rows(i).Item("etype")) = 1) Then
                    objNewRow.Item(5) = "قطاعى"
                ElseIf (Val(objDataTabletemp.Rows(i).Item("etype")) = 2) Then
                    objNewRow.Item(5) = "جملة"
                End If


                objNewRow.Item(6) = (objDataTabletemp.Rows(i).Item("etime"))
                objNewRow.Item(7) = (objDataTabletemp.Rows(i).Item("ename"))
                Nums = Nums + 1
                ' The serial is the 1-based position in rid order, not a stored value.
                objNewRow.Item(8) = Nums
                ObjDatatable1.Rows.Add(objNewRow)
                objNewRow = Nothing
            Next

        End If
        ' btnExp1_Click checks this count before it allows an export.
        lblC01.Text = CStr(objDataTabletemp.Rows.Count)
        dataViewGrid2.DataSource = ObjDatatable1
        dataViewGrid2.Columns(0).Width = 100
        dataViewGrid2.Columns(1).Width = 100
        dataViewGrid2.Columns(2).Width = 100
        dataViewGrid2.Columns(3).Width = 50
        dataViewGrid2.Columns(4).Width = 80
        dataViewGrid2.Columns(5).Width = 80
        dataViewGrid2.Columns(6).Width = 80
        dataViewGrid2.Columns(7).Width = 150
        dataViewGrid2.Columns(8).Width = 50
        ' Colours are applied after binding, cell by cell, and are keyed on the label text. Column
        ' 4 sets the text colour for each company, and column 5 gives a pale background only to
        ' retail rows.
        For i = 0 To dataViewGrid2.RowCount - 1

            If dataViewGrid2.Item(4, i).Value = "موبينيل" Then
                For sk As Integer = 0 To 8

                    dataViewGrid2.Item(sk, i).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf dataViewGrid2.Item(4, i).Value = "فودافون" Then
                For sk As Integer = 0 To 8

                    dataViewGrid2.Item(sk, i).Style.ForeColor = Color.Red
                Next
            ElseIf dataViewGrid2.Item(4, i).Value = "اتصالات" Then
                For sk As Integer = 0 To 8

                    dataViewGrid2.Item(sk, i).Style.ForeColor = Color.DarkGreen
                Next


            End If

            If dataViewGrid2.Item(5, i).Value = "قطاعى" Then
                For sk As Integer = 0 To 8

                    dataViewGrid2.Item(sk, i).Style.BackColor = Color.PaleGoldenrod
                Next
            End If

        Next
    End Sub

    Private Sub frmanlyser03_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        Call Reset()
    End Sub


    Private Sub btnEdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdate.Click
        On Error Resume Next

        ' The string argument is unused in mode 2, because the date comes from BDate.
        Call GetAllSmsfromDB("ff", 2)
    End Sub

    Private Sub btnTelNum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTelNum.Click
        On Error Resume Next

        ' Text that is empty or only whitespace is rejected before any query runs.
        If (txtTelNum.Text.Trim.Length <= 0) Then
            MsgBox("حدد رقم معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If


        Call GetAllSmsfromDB(txtTelNum.Text.Trim, 1)


    End Sub

    Private Sub txtTelNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next

        ' Enter runs the same search as the button; an empty box is ignored without a message.
        If e.KeyChar = ChrW(Keys.Return) Then
            If txtTelNum.Text.Trim.Length > 0 Then
                btnTelNum_Click(sender, e)
            End If


        End If
    End Sub


    Private Sub btnExp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExp1.Click
        Dim oFilename1 As String = ""
        Dim Filename As String
        Dim oExcel As Object
        Dim oBook As Object
        Dim oSheet As Object
        Dim Nums As Double = 0
        Dim i As Integer = 0
        Dim j As Double = 2
        Dim eDateS, eTdateS As String

        If Val(Me.lblC01.Text) <= 0 Then
            MsgBox(" لا توجد بيانات لكى تقوم بتصديرها", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If

        ' The default name takes the form Out_<month>_<day>. It is always longer than two
        ' characters, so the Else exit below is not reached.
        eDateS = "Out_" & Today.Month.ToString & "_" & Today.Day.ToString
        Filename = eDateS

        If Len(Filename) > 2 Then
            oFilename1 = OpensaveAs(Filename)
        Else
            Exit Sub
        End If

        If oFilename1 = "" Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        oExcel = CreateObject("EXCEL.APPLICATION")


        ' Fills a template workbook from creports and writes the result to the chosen path with
        ' SaveAs, rather than saving over the template.
        oBook = oExcel.Workbooks.Open(Application.StartupPath & "\creports\xq1.xls")
        'First worksheet
        oExcel.DisplayAlerts = False
        oSheet = oBook.Worksheets("Sheet1")

        For i = 0 To Me.dataViewGrid2.RowCount - 1

            oSheet.Range("A" & j.ToString).Value = Me.dataViewGrid2.Item(8, i).Value.ToString
            oSheet.Range("B" & j.ToString).Value = Me.dataViewGrid2.Item(7, i).Value.ToString

            oSheet.Range("C" & j.ToString).Value = Me.dataViewGrid2.Item(6, i).Value.ToString
            oSheet.Range("D" & j.ToString).Value = Me.dataViewGrid2.Item(5, i).Value.ToString

            oSheet.Range("E" & j.ToString).Value = Me.dataViewGrid2.Item(4, i).Value.ToString
            oSheet.Range("F" & j.ToString).Value = Me.dataViewGrid2.Item(3, i).Value.ToString

            oSheet.Range("G" & j.ToString).Value = Me.dataViewGrid2.Item(2, i).Value.ToString

            oSheet.Range("H" & j.ToString).Value = Me.dataViewGrid2.Item(1, i).Value.ToString

            oSheet.Range("I" & j.ToString).Value = Me.dataViewGrid2.Item(0, i).Value.ToString

            j = j + 1
            ' Lets the form repaint and process messages while a long export runs.
            Application.DoEvents()
            Nums = Nums + 1

        Next


        ' j is greater than 2 only if at least one grid row was written.
        If j > 2 Then
            'Save as XLS.
            oBook.SaveAs(oFilename1)

        Else

            MsgBox("لا توجد اى خطوط ", MsgBoxStyle.Critical, "نجم المبيعات")
        End If

        ' The workbook is closed whether or not it was saved; with DisplayAlerts off, Excel shows
        ' no save prompt.
        oBook.Close()
        oExcel.Quit()

        ' Release object references.
        releaseObject(oExcel)
        ' Releases each COM reference so the Excel process can exit after Quit.
        releaseObject(oBook)
        releaseObject(oSheet)

        oExcel = Nothing

        Me.Cursor = Cursors.Default

        ' Success is reported only when rows were actually written and saved.
        If j > 2 Then MsgBox("تم تصدير جميع البيانات بنجاح", MsgBoxStyle.Information, "نجم المبيعات")

    End Sub


    Private Sub txtSheeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSheeft.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            If txtSheeft.Text.Trim.Length > 0 Then
                btnSheeft_Click(sender, e)
            End If


        End If
    End Sub
    Private Sub btnSheeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSheeft.Click

        ' Rejects an empty or whitespace-only shift number before the mode 6 search.
        If (txtSheeft.Text.Trim.Length = 0) Then
            MsgBox("حدد رقم شيفت معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If

        If txtSheeft.Text.Trim.Length > 0 Then
            ' Mode 6 filters on sheeft using Val of this text.
            Call GetAllSmsfromDB(txtSheeft.Text.Trim, 6)
        End If


    End Sub

    Private Sub txtTelNum_TextChanged(sender As Object, e As EventArgs) Handles txtTelNum.TextChanged

    End Sub
End Class
