''' <summary>
''' Compares the phone numbers in the chargedone table for a chosen date against the messages stored
''' in incomesms, and shows the matching messages in a grid. Loading the form builds the CData
''' object that every query goes through. A date search first fills lstNumbers from chargedone.
''' GetAllSmsfromDB then loads that date's messages and strikes each message's number off the list,
''' so the numbers left are those with no message. The number, amount and shift searches reuse the
''' same loader and also remove matches from whatever the list holds, and the remaining list can be
''' written into a copy of an Excel template.
''' </summary>
Public Class frmAnalyser
    Dim objDataTable As DataTable
    Dim objDataTabletemp As DataTable
    Dim objDataTabletemp2 As DataTable
    Dim objData, objData2 As CData
    Dim objDatatrades As CData

    ''' <summary>
    ''' Shows the save dialog with an .xls filter and the given name. It returns the chosen path, or
    ''' an empty string when the user cancels or the path is two characters or shorter; callers
    ''' treat the empty string as "do not save".
    ''' </summary>
    Private Function OpensaveAs(ByVal tempFilename As String) As String
        On Error Resume Next
        SFD.Title = "Save File AS"
        SFD.Filter = "Excel - (*.xls)|*.xls"
        SFD.FilterIndex = 1
        SFD.FileName = tempFilename
        If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Len(SFD.FileName) > 2 Then
                OpensaveAs = SFD.FileName
                Exit Function
            End If
        End If
        OpensaveAs = ""
    End Function
    ''' <summary>
    ''' Releases a COM object's runtime wrapper through Marshal.ReleaseComObject, then forces a
    ''' garbage collection and waits for finalizers so the COM reference can be dropped. A failure
    ''' is shown in a message box rather than raised.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
            MessageBox.Show("Clean Up Memory Error\n" & ex.ToString)
        Finally
            If obj Is Nothing = False Then
                GC.Collect(GC.GetGeneration(obj))
            Else
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates the CData that every query in the form uses, pointing it at a file in the data
    ''' folder under the startup path. It must run before any search, which is why the Load handler
    ''' calls it.
    ''' </summary>
    Private Sub Reset()
        On Error Resume Next
        objData = New CData(Application.StartupPath + "\data\mainshahn.tornetra")
    End Sub

    ''' <summary>
    ''' Refills lstNumbers with every telnum in chargedone whose edate equals the picker's date; the
    ''' parameters are not read. Callers then run GetAllSmsfromDB so that numbers with messages are
    ''' removed.
    ''' </summary>
    Private Sub AddAllTOlst(ByVal eeDB As String, ByVal eflage As Integer)
        On Error Resume Next
        lstNumbers.Items.Clear()

        ' The date is written month/day/year with the invariant culture and wrapped in # signs, so
        ' the literal reads the same whatever the machine's regional settings.
        objDataTabletemp = objData.QueryDatabase("SELECT telnum FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "# ")
        Dim iRows As Integer
        If objDataTabletemp.Rows.Count > 0 Then
            For iRows = 0 To objDataTabletemp.Rows.Count - 1

                lstNumbers.Items.Add(objDataTabletemp.Rows(iRows)("telnum"))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Removes at most one list entry per call. FindString returns the first item that starts with
    ''' EER, ignoring case, or -1 when none does, in which case nothing is removed. The count label
    ''' is refreshed either way.
    ''' </summary>
    Private Sub DelFromLst(ByVal EER As String)
        On Error Resume Next
        Dim eZZZ As Integer = 0

        eZZZ = lstNumbers.FindString(EER)
        If eZZZ < 0 Then
        Else
            lstNumbers.Items.RemoveAt(eZZZ)
        End If
        lblCount.Text = lstNumbers.Items.Count

    End Sub
    ''' <summary>
    ''' Loads incomesms rows chosen by eflage, copies them into a fresh display table and binds it
    ''' to the grid. Modes: 1 exact telnum, 2 the picker's date, 4 telnum containing eeDB, 5 the
    ''' picker's date plus an amount equal to eeDB, 6 sheeft equal to eeDB; any other value leaves
    ''' the table empty. Every loaded row's number is also struck from lstNumbers.
    ''' </summary>
    Private Sub GetAllSmsfromDB(ByVal eeDB As String, ByVal eflage As Integer)
        On Error Resume Next
        Dim eworkTable As New DataTable("temp")
        Dim iRows As Integer
        eworkTable.Columns.Add("الرقم")
        eworkTable.Columns.Add("الاسم")
        eworkTable.Columns.Add("المبلغ")
        eworkTable.Columns.Add("الشركة")
        eworkTable.Columns.Add("نص الرسالة")
        eworkTable.Columns.Add("التاريخ", GetType(Date))
        eworkTable.Columns.Add("وقت الرسالة")
        eworkTable.Columns.Add("مسلسل")

        Dim EFFF As Integer = 0
        Dim eftxt As String = ""

        ' The radio buttons narrow any mode to ecomp 1, 2 or 3; with none checked the clause stays
        ' empty and every ecomp value is returned.
        If RBM.Checked = True Then
            eftxt = " and ecomp = 1 "
        ElseIf RBV.Checked = True Then
            eftxt = " and ecomp = 2 "
        ElseIf RBE.Checked = True Then
            eftxt = " and ecomp = 3 "
        End If

        ' If the query call raises, Resume Next skips the assignment and this empty table stays,
        ' so the count and the loop below see zero rows.
        objDataTabletemp = New DataTable
        If eflage = 1 Then
            ' Single quotes are doubled so a number containing one stays inside the string
            ' literal.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM incomesms where  telnum =  '" & eeDB.Replace("'", "''") & "' " & eftxt & "  order by eid")
        ElseIf eflage = 2 Then
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM incomesms where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & eftxt & "  order by eid")

        ElseIf eflage = 4 Then ' like query
            ' The * wildcards on both sides match eeDB anywhere in telnum; for example "1234567"
            ' matches any number containing those seven digits in a row.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM incomesms where  telnum like  '*" & eeDB.Replace("'", "''") & "*' " & eftxt & "  order by eid")
        ElseIf eflage = 5 Then
            ' Val turns the text into a number, and the invariant culture keeps a dot as the
            ' decimal separator: "10.5" gives emony = 10.5, while non-numeric text gives 0.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM incomesms where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  and emony = " & Val(eeDB).ToString(Globalization.CultureInfo.InvariantCulture) & eftxt & "  order by eid")
        ElseIf eflage = 6 Then
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM incomesms where  sheeft = " & Val(eeDB) & eftxt & "  order by eid")
        End If

        Dim EWork As DataRow
        If objDataTabletemp.Rows.Count > 0 Then
            For iRows = 0 To objDataTabletemp.Rows.Count - 1


                EWork = eworkTable.NewRow()
                EWork(0) = objDataTabletemp.Rows(iRows)("telnum")
                EWork(1) = objDataTabletemp.Rows(iRows)("ename")
                EWork(2) = Val(objDataTabletemp.Rows(iRows)("emony"))
                ' Rows whose ecomp is not 1, 2 or 3 get no label in this column.
                If Val(objDataTabletemp.Rows(iRows)("ecomp")) = 1 Then
                    EWork(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(iRows)("ecomp")) = 2 Then
                    EWork(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(iRows)("ecomp")) = 3 Then
                    EWork(3) = "اتصالات"
                End If

                EWork(4) = objDataTabletemp.Rows(iRows)("smstxt")
                EWork(5) = Format(objDataTabletemp.Rows(iRows)("edate"), "yyyy/MM/dd")
                EWork(6) = objDataTabletemp.Rows(iRows)("etime")
                ' EFFF numbers the shown rows 1, 2, 3 in query order (by eid), separately from the
                ' eid values themselves.
                EFFF = EFFF + 1
                EWork(7) = EFFF
                eworkTable.Rows.Add(EWork)
                EWork = Nothing

                ' Each message removes at most one list entry, so a number listed twice in
                ' chargedone but with one message stays on the list once.
                DelFromLst(objDataTabletemp.Rows(iRows)("telnum"))

            Next
        End If

        ' lblC01 shows how many messages matched; lblCount shows how many list numbers are still
        ' left.
        lblC01.Text = objDataTabletemp.Rows.Count
        lblCount.Text = lstNumbers.Items.Count
        dataViewGrid.DataSource = eworkTable
        ' Widths are set by column index, which follows the order in which the columns were added
        ' above.
        dataViewGrid.Columns(0).Width = 100
        dataViewGrid.Columns(1).Width = 120
        dataViewGrid.Columns(2).Width = 50
        dataViewGrid.Columns(3).Width = 150
        dataViewGrid.Columns(4).Width = 550
        dataViewGrid.Columns(5).Width = 100
        dataViewGrid.Columns(6).Width = 100
        dataViewGrid.Columns(7).Width = 50

        ' Colours each grid row's text by the label in column 3, so rows for the three ecomp
        ' values can be told apart.
        For iRows = 0 To dataViewGrid.RowCount - 1
            If dataViewGrid(3, iRows).Value.ToString.Contains("موبينيل") Then
                For iCols As Integer = 0 To 9
                    dataViewGrid(iCols, iRows).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf dataViewGrid(3, iRows).Value.ToString.Contains("فودافون") Then
                For iCols As Integer = 0 To 9
                    dataViewGrid(iCols, iRows).Style.ForeColor = Color.Red
                Next
            ElseIf dataViewGrid(3, iRows).Value.ToString.Contains("اتصالات") Then
                For iCols As Integer = 0 To 9
                    dataViewGrid(iCols, iRows).Style.ForeColor = Color.DarkGreen
                Next
            End If
        Next

    End Sub
    Private Sub frmAnalyser_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Reset()
    End Sub

    ''' <summary>
    ''' The list must be refilled from chargedone before the messages are loaded, because loading
    ''' removes the matched numbers from it.
    ''' </summary>
    Private Sub btnEdate_Click(sender As System.Object, e As System.EventArgs) Handles btnEdate.Click
        On Error Resume Next
        AddAllTOlst("ff", 2)
        GetAllSmsfromDB("ff", 2)
    End Sub

    Private Sub btnTelNum_Click(sender As System.Object, e As System.EventArgs) Handles btnTelNum.Click
        On Error Resume Next

        If txtTelNum.Text.Trim.Length = 0 Then
            MsgBox("حدد رقم  او مبلغ معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
        Else
            ' Eleven characters means a full number and four or fewer means an amount. Any other
            ' length is searched as a part of the number.
            If txtTelNum.Text.Trim.Length = 11 Then
                GetAllSmsfromDB(txtTelNum.Text.Trim, 1)
            ElseIf txtTelNum.Text.Trim.Length <= 4 Then
                ' Short input is treated as an amount, and mode 5 also restricts the search to the
                ' date in the picker.
                GetAllSmsfromDB(txtTelNum.Text.Trim, 5)
            ElseIf txtTelNum.Text.Trim.Length > 4 Then
                GetAllSmsfromDB(txtTelNum.Text.Trim, 4)
            End If
        End If
    End Sub

    Private Sub txtTelNum_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next
        ' The Enter key's character code 13 equals Keys.Enter, so pressing Enter with non-blank
        ' text runs the same search as the button.
        If Asc(e.KeyChar) = Keys.Enter Then

            If txtTelNum.Text.Trim.Length <= 0 Then
            Else

                btnTelNum_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the numbers still in lstNumbers into column A of a copy of the icharge1.xls template
    ''' in the reports folder, saved under the path the user picks. Any error jumps to L0, which
    ''' restores the cursor and shows a message.
    ''' </summary>
    Private Sub btnExp1_Click(sender As System.Object, e As System.EventArgs) Handles btnExp1.Click
        On Error GoTo L0
        Dim eFileName As String = ""
        Dim xlApp, xlWorkBook, xlWorkSheet As Object
        Dim eTempFile As String
        Dim X1 As Double = 0
        Dim X4 As Double = 0
        Dim mCount As Double = 1

        If lstNumbers.Items.Count <= 0 Then
            MsgBox("لا توجد ارقام للتصدير", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If

        eTempFile = "X_Dials_not"
        If Len(eTempFile) > 2 Then
            eFileName = OpensaveAs(eTempFile)
        Else
            Exit Sub
        End If

        If eFileName = "" Then
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor

        ' Excel is started through late-bound COM, so the members used below are resolved at run
        ' time.
        xlApp = CreateObject("EXCEL.APPLICATION")
        xlWorkBook = xlApp.Workbooks.Open(Application.StartupPath & "\reports\icharge1.xls")
        xlApp.DisplayAlerts = False
        xlWorkSheet = xlWorkBook.Worksheets("Sheet1")
        ' mCount is the sheet row: list item 0 goes to A1, item 1 to A2, and so on. Three numbers
        ' fill A1:A3 and leave mCount at 4.
        For X4 = 0 To lstNumbers.Items.Count - 1

            xlWorkSheet.Range("A" & mCount.ToString).Value = lstNumbers.Items.Item(X4)
            mCount = mCount + 1
        Next

        ' SaveAs writes the filled workbook to the chosen path and leaves the template file as it
        ' was.
        xlWorkBook.SaveAs(eFileName)
        xlWorkBook.Close()
        ' Excel is quit before the wrappers are released so that its process can exit.
        xlApp.Quit()
        releaseObject(xlApp)
        releaseObject(xlWorkBook)
        releaseObject(xlWorkSheet)
        xlApp = Nothing

        Cursor = Cursors.Default
        If mCount > 1 Then MsgBox("تم تصدير جميع الخطوط بنجاح", MsgBoxStyle.Information, "نجم المبيعات")

        Exit Sub
L0:
        Cursor = Cursors.Default
        MsgBox("حدث خطء", MsgBoxStyle.Critical, "نجم المبيعات")

    End Sub

    Private Sub txtSheeft_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSheeft.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            ' Enter runs the shift search only when the box is not blank.
            If txtSheeft.Text.Trim.Length > 0 Then

                btnSheeft_Click(sender, e)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Searches messages by shift number through mode 6. Val reads the leading number of the text,
    ''' so input that does not start with a digit searches shift 0.
    ''' </summary>
    Private Sub btnSheeft_Click(sender As System.Object, e As System.EventArgs) Handles btnSheeft.Click
        If txtSheeft.Text.Trim.Length = 0 Then
            MsgBox("حدد رقم شيفت معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
        Else
            If txtSheeft.Text.Trim.Length > 0 Then
                GetAllSmsfromDB(txtSheeft.Text.Trim, 6)
            End If
        End If
    End Sub
End Class
