' Looks up recharge records in the chargedone table by date, phone number, amount, shift or user,
' shows them in a colour-coded grid, and exports that grid to a spreadsheet. The Load event
' creates the CData connection in Reset and then fills the user combo box, so every later query
' depends on objData being set. Each search button or Enter key calls GetAllSmsfromDB with a mode
' number. That method builds the SQL, copies the rows into a fresh display table, keeps a running
' total and a row count in labels, and styles the grid. The export handler reads back from that
' grid and uses the count label to decide whether there is anything to export.
Option Explicit On
Imports System.Data.OleDb
Imports System.IO

Public Class frmAnalyser2

    Private objDataTable As DataTable
    ''' <summary>
    ''' Scratch table shared by LoadAllComps and GetAllSmsfromDB; each call overwrites it with its
    ''' own query result.
    ''' </summary>
    Private objDataTabletemp As DataTable
    Private objDataTabletemp2 As DataTable
    ''' <summary>
    ''' Connection wrapper created in Reset; every query in the form goes through it, so it must
    ''' exist before any search runs.
    ''' </summary>
    Private objData As CData
    Private objData2 As CData
    Private objDatatrades As CData

    ''' <summary>
    ''' Open save As Dialog
    ''' </summary>
    ''' <returns>file name</returns>
    ''' <remarks></remarks>
    Private Function OpensaveAs(ByVal tempFilename As String) As String
        ' With On Error Resume Next, a failure in the dialog falls through to the empty-string
        ' return, which callers treat as a cancel.
        On Error Resume Next
        SFD.Title = "Save File AS"
        SFD.Filter = "Excel - (*.xls)|*.xls"
        SFD.FilterIndex = 1
        SFD.FileName = tempFilename

        If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Names of two characters or fewer are rejected and returned as "", the same as a
            ' cancelled dialog.
            If Len(SFD.FileName) > 2 Then
                Return SFD.FileName
            End If
        End If
        Return ""
    End Function


    ''' <summary>
    ''' add all users to combobox
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadAllComps()

        On Error Resume Next
        ' Cleared first so that repeated loads do not duplicate entries; DISTINCT in the query
        ' keeps each user once.
        cmbEuser.Items.Clear()

        ' Load all users
        objDataTabletemp = objData.QueryDatabase("SELECT distinct euser FROM chargedone ")

        ' Rc is the last index, so an empty result gives -1 and the loop is skipped, leaving the
        ' combo box empty.
        Dim Rc As Integer = objDataTabletemp.Rows.Count - 1
        Dim j As Integer = 0
        If Rc >= 0 Then
            While j <= Rc
                cmbEuser.Items.Add(objDataTabletemp.Rows(j)("euser"))
                j = j + 1
            End While
        End If

    End Sub
    ''' <summary>
    ''' Drops this method's COM reference to an Excel object and forces a garbage collection so the
    ''' runtime wrappers get finalized; a failure is shown in a message box instead of being thrown.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
            MessageBox.Show("Clean Up Memory Error\n" & ex.ToString())
        Finally
            If Not (obj Is Nothing) Then
                Dim gen As Int32 = GC.GetGeneration(obj)
                GC.Collect(gen)
            Else
                ' A full collection followed by waiting for finalizers lets the released COM
                ' wrappers actually be freed before the export handler carries on.
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reset connections
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Reset()

        On Error Resume Next
        ' Replaces objData with a new CData on the data file under the startup folder; if this
        ' fails, later queries fail too and are skipped by their own On Error handlers.
        objData = New CData(Application.StartupPath + "\data\mainshahn.tornetra")

    End Sub

    ''' <summary>
    ''' this function to load all recharge lines from db to REP GRid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetAllSmsfromDB(ByVal eeDB As String, ByVal eflage As Integer)

        ' Any failing statement is skipped, so a bad query or a null field leaves the affected
        ' cells or labels unchanged instead of stopping the search.
        On Error Resume Next
        Dim i, rowCounter As Integer
        ' A fresh display table is built on each call. Its columns are number, request date,
        ' execution date, amount, carrier, operation type, time, customer, serial, shift and user,
        ' and the grid widths, colouring and export below address them by these indices.
        Dim TempTable3 As New DataTable("temp")
        TempTable3.Columns.Add("الرقم")
        TempTable3.Columns.Add("تاريخ الطلب", GetType(Date))
        TempTable3.Columns.Add("تاريخ التنفيذ", GetType(Date))
        TempTable3.Columns.Add("المبلغ")
        TempTable3.Columns.Add("الشركة")
        TempTable3.Columns.Add("نوع العملية")
        TempTable3.Columns.Add("الوقت")
        TempTable3.Columns.Add("العميل")
        TempTable3.Columns.Add("مسلسل")
        TempTable3.Columns.Add("الشيفت")
        TempTable3.Columns.Add("المستخدم")

        Dim SDrow As DataRow

        rowCounter = 0

        ' The total is reset before the rows are summed, so it reflects only the current result.
        lblMony.Text = "0"
        Dim sTemp As String = ""

        ' Optional filter appended to every mode's WHERE clause: etype 1 or 2 (labelled retail and
        ' wholesale below) combined with kcode 1 to 3 (the carrier). With no radio button checked
        ' it stays empty and all records match.
        If RBM.Checked = True Then
            sTemp = " and etype = 1  and val(kcode) = 1 "
        ElseIf RBV.Checked = True Then
            sTemp = " and etype = 1  and val(kcode) = 2 "
        ElseIf RBE.Checked = True Then
            sTemp = " and etype = 1  and val(kcode) = 3 "
        ElseIf RBMW.Checked = True Then
            sTemp = " and etype = 2  and val(kcode) = 1 "
        ElseIf RBVW.Checked = True Then
            sTemp = " and etype = 2  and val(kcode) = 2 "
        ElseIf RBEW.Checked = True Then
            sTemp = " and etype = 2  and val(kcode) = 3 "
        End If

        ' Reset to an empty table so that an unrecognised mode, such as 3, yields zero rows
        ' instead of reusing the previous result.
        objDataTabletemp = New DataTable
        ' The modes are: 1 exact phone, 2 all records on the date picker's day, 4 phone containing
        ' the text (LIKE with '*' wildcards), 5 amount on the picked day, 6 shift number, 7 exact
        ' user name. Dates go into #...# literals formatted month first with the invariant
        ' culture, so the user's locale does not change the query. Text values have single quotes
        ' doubled. Modes 5 and 6 pass the input through Val, so "50" becomes 50 and "abc" becomes
        ' 0.
        If eflage = 1 Then
            ' eDB is a telephone number
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM chargedone where  etel =  '" & Replace(eeDB, "'", "''") & "' " & sTemp & "  order by rid")

        ElseIf eflage = 2 Then
            ' search by the selected date
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & sTemp & "  order by rid")

        ElseIf eflage = 4 Then
            ' eDB is a telephone number
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM chargedone where  etel like  '*" & Replace(eeDB, "'", "''") & "*' " & sTemp & "  order by rid")

        ElseIf eflage = 5 Then
            '  eDB is mony
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  and emony = " & Str(Val(eeDB)) & sTemp & "  order by rid")

        ElseIf eflage = 6 Then
            ' eDB is sheeft number
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM chargedone where  sheeft = " & Val(eeDB) & sTemp & "  order by rid")

        ElseIf eflage = 7 Then
            ' eDB is a user name
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM chargedone where  euser = '" & Replace(eeDB, "'", "''") & "' " & sTemp & "  order by rid")

        End If
        ' ---------------------------------------------------------------

        If objDataTabletemp.Rows.Count > 0 Then
            For i = 0 To objDataTabletemp.Rows.Count - 1

                SDrow = TempTable3.NewRow()
                SDrow(0) = objDataTabletemp.Rows(i)("etel")

                ' Dates are formatted as text and stored back into the Date-typed columns, which
                ' drops any time-of-day part.
                SDrow(1) = Format(objDataTabletemp.Rows(i)("edate"), "yyyy/MM/dd")
                SDrow(2) = Format(objDataTabletemp.Rows(i)("rdate"), "yyyy/MM/dd")
                SDrow(3) = Val(objDataTabletemp.Rows(i)("emony"))
                ' The running total is kept as invariant-culture text in the label; for example,
                ' amounts 10 and 25 give "10" and then "35".
                lblMony.Text = (Val(lblMony.Text) + Val(objDataTabletemp.Rows(i)("emony"))).ToString(Globalization.CultureInfo.InvariantCulture)

                ' kcode 1 to 3 becomes the carrier label that also drives the row colour below;
                ' any other code leaves the cell empty.
                If Val(objDataTabletemp.Rows(i)("kcode")) = 1 Then
                    SDrow(4) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(i)("kcode")) = 2 Then
                    SDrow(4) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(i)("kcode")) = 3 Then
                    SDrow(4) = "اتصالات"
                End If

                ' etype 1 is shown as retail and 2 as wholesale; only retail rows get the
                ' highlighted background below.
                If Val(objDataTabletemp.Rows(i)("etype")) = 1 Then
                    SDrow(5) = "قطاعى"
                ElseIf Val(objDataTabletemp.Rows(i)("etype")) = 2 Then
                    SDrow(5) = "جملة"
                End If
                SDrow(6) = objDataTabletemp.Rows(i)("etime")
                SDrow(7) = objDataTabletemp.Rows(i)("ename")
                rowCounter = rowCounter + 1
                ' The serial is the 1-based position within this result, not a database key.
                SDrow(8) = rowCounter
                SDrow(9) = objDataTabletemp.Rows(i)("sheeft")
                SDrow(10) = objDataTabletemp.Rows(i)("euser")

                TempTable3.Rows.Add(SDrow)
                SDrow = Nothing

            Next
        End If
        ' btnExp1_Click checks this count label before exporting.
        lblC01.Text = objDataTabletemp.Rows.Count
        ' The width settings below assume the eleven columns built above, in that order.
        dataViewGrid2.DataSource = TempTable3
        dataViewGrid2.Columns(0).Width = 100
        dataViewGrid2.Columns(1).Width = 100
        dataViewGrid2.Columns(2).Width = 100
        dataViewGrid2.Columns(3).Width = 50
        dataViewGrid2.Columns(4).Width = 80
        dataViewGrid2.Columns(5).Width = 80
        dataViewGrid2.Columns(6).Width = 80
        dataViewGrid2.Columns(7).Width = 150
        dataViewGrid2.Columns(8).Width = 50
        dataViewGrid2.Columns(9).Width = 50
        dataViewGrid2.Columns(10).Width = 200

        ' Rows are coloured by their carrier label text, so these literals must match the ones set
        ' above. Only the first nine columns (up to serial) are styled, which leaves shift and
        ' user plain.
        For i = 0 To dataViewGrid2.RowCount - 1
            If dataViewGrid2.Item(4, i).Value = "موبينيل" Then
                For j As Integer = 0 To 8
                    dataViewGrid2(j, i).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf dataViewGrid2.Item(4, i).Value = "فودافون" Then
                For j As Integer = 0 To 8
                    dataViewGrid2(j, i).Style.ForeColor = Color.Red
                Next
            ElseIf dataViewGrid2.Item(4, i).Value = "اتصالات" Then
                For j As Integer = 0 To 8
                    dataViewGrid2(j, i).Style.ForeColor = Color.DarkGreen
                Next
            End If

            If dataViewGrid2.Item(5, i).Value = "قطاعى" Then
                For j As Integer = 0 To 8
                    dataViewGrid2(j, i).Style.BackColor = Color.PaleGoldenrod
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' load all recharge information
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmAnalyser2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next

        ' Reset must run before LoadAllComps because the combo query uses objData.
        Reset()
        LoadAllComps()

    End Sub

    ''' <summary>
    ''' Search for recharge information with date
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdate.Click

        ' Mode 2 ignores the "ff" argument and reads the date from BDate instead.
        On Error Resume Next

        ' By Date

        GetAllSmsfromDB("ff", 2)

    End Sub

    Private Sub btnTelNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTelNum.Click

        On Error Resume Next

        ' By TelNum - by money

        If txtTelNum.Text.Trim.Length = 0 Then
            MsgBox("حدد رقم او مبلغ معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
        Else

            ' Text length decides the mode. Exactly 11 characters is a full phone number (mode 1),
            ' up to 4 is an amount on the picked date (mode 5), and anything else is a partial
            ' phone search (mode 4). For example, "250" lists recharges of 250 on that day, and
            ' "01234" lists phones that contain 01234.
            If txtTelNum.Text.Trim.Length = 11 Then
                GetAllSmsfromDB(txtTelNum.Text.Trim, 1)
            Else
                If txtTelNum.Text.Trim.Length <= 4 Then
                    GetAllSmsfromDB(txtTelNum.Text.Trim, 5)
                ElseIf txtTelNum.Text.Trim.Length > 4 Then
                    GetAllSmsfromDB(txtTelNum.Text.Trim, 4)
                End If
            End If

        End If
    End Sub

    Private Sub txtTelNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next

        ' Enter (code 13) runs the same search as the button, but only when there is text.
        If Asc(e.KeyChar) = 13 Then
            If txtTelNum.Text.Trim.Length > 0 Then
                btnTelNum_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnExp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExp1.Click

        ' export sms form database to excel file
        Dim sFilename As String = ""
        Dim objExcel As Object
        Dim objWorksheets As Object
        Dim objWorksheet As Object

        Dim R As Double = 0 ' total
        Dim Rc As Integer = 0 ' counter
        Dim rr As Double = 2 ' the Start Rwo in rep File

        ' The count label from the last search stops an empty grid from being exported.
        If Val(lblC01.Text) <= 0 Then
            MsgBox(" لا توجد بيانات لكى تقوم بتصديرها", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If

        ' Default name built from today's month and day; for example, month 3 and day 7 give
        ' "Out_3_7".
        Dim tempFilename As String = "Out_" & Today.Month.ToString & "_" & Today.Day.ToString
        If Len(tempFilename) > 2 Then
            sFilename = OpensaveAs(tempFilename)
        Else
            Exit Sub
        End If

        If sFilename = "" Then
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor

        ' Late-bound Excel automation. The template workbook is opened and filled, then saved
        ' under the chosen name, so the template file on disk keeps its contents.
        objExcel = CreateObject("EXCEL.APPLICATION")

        objWorksheets = objExcel.Workbooks.Open(Application.StartupPath + "\creports\xq1.xls")
        ' Suppresses prompts, such as an overwrite confirmation, during SaveAs.
        objExcel.DisplayAlerts = False
        objWorksheet = objWorksheets.Worksheets("Sheet1")

        ' Writing starts at sheet row 2, leaving row 1 to the template. Grid columns go in reverse
        ' order, from serial (8) in column A to number (0) in column I, and shift and user are not
        ' exported.
        For Rc = 0 To (dataViewGrid2.RowCount - 1)

            objWorksheet.Range("A" & rr.ToString).Value = dataViewGrid2(8, Rc).Value.ToString
            objWorksheet.Range("B" & rr.ToString).Value = dataViewGrid2(7, Rc).Value.ToString
            objWorksheet.Range("C" & rr.ToString).Value = dataViewGrid2(6, Rc).Value.ToString
            objWorksheet.Range("D" & rr.ToString).Value = dataViewGrid2(5, Rc).Value.ToString
            objWorksheet.Range("E" & rr.ToString).Value = dataViewGrid2(4, Rc).Value.ToString
            objWorksheet.Range("F" & rr.ToString).Value = dataViewGrid2(3, Rc).Value.ToString
            objWorksheet.Range("G" & rr.ToString).Value = dataViewGrid2(2, Rc).Value.ToString
            objWorksheet.Range("H" & rr.ToString).Value = dataViewGrid2(1, Rc).Value.ToString
            objWorksheet.Range("I" & rr.ToString).Value = dataViewGrid2(0, Rc).Value.ToString

            ' rr ends at the grid row count plus 2; the check below uses this to tell whether any
            ' row was written.
            rr = rr + 1

            ' Keeps the form responsive during long exports.
            System.Windows.Forms.Application.DoEvents()
            R = R + 1

        Next

        ' Save file and close
        If rr > 2 Then
            objWorksheets.SaveAs(sFilename)

            objWorksheets.Close()
            objExcel.Quit()


            ' The application, the workbook and the sheet are released in that order, and each
            ' call also forces a collection.
            releaseObject(objExcel)
            releaseObject(objWorksheets)
            releaseObject(objWorksheet)

            objExcel = Nothing
            Me.Cursor = Cursors.Default

            MsgBox("تم تصدير جميع البيانات بنجاح", MsgBoxStyle.Information, "نجم المبيعات")
        Else
            MsgBox("لا توجد اى خطوط ", MsgBoxStyle.Critical, "نجم المبيعات")
            objWorksheets.Close()
            objExcel.Quit()
            releaseObject(objExcel)
            releaseObject(objWorksheets)
            releaseObject(objWorksheet)

            objExcel = Nothing

            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub txtSheeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSheeft.KeyPress

        ' Enter in the shift box runs the shift search when the box is not empty.
        If Asc(e.KeyChar) = 13 Then
            If txtSheeft.Text.Trim.Length > 0 Then
                btnSheeft_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnSheeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSheeft.Click

        ' By sheeft

        If txtSheeft.Text.Trim.Length = 0 Then
            MsgBox("حدد رقم شيفت معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
        Else
            ' search for all sheeft numbers
            If txtSheeft.Text.Trim.Length > 0 Then
                ' Mode 6 passes the shift text through Val, so "12a" searches shift 12.
                GetAllSmsfromDB(txtSheeft.Text.Trim, 6)
            End If
        End If

    End Sub



    Private Sub cmbEuser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbEuser.KeyPress

        On Error Resume Next

        ' Enter in the user box runs an exact user-name search (mode 7) on whatever text is typed,
        ' not only on names from the list.
        If Asc(e.KeyChar) = 13 Then
            If cmbEuser.Text.Trim.Length > 0 Then
                GetAllSmsfromDB(cmbEuser.Text.Trim, 7)
            End If
        End If
    End Sub

End Class
