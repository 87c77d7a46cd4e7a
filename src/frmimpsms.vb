''' <summary>
''' A form for searching imported SMS records by phone number, date, amount or shift, and showing
''' the matches in a colour-coded grid. On load, Reset opens the data file into objData, which every
''' later query uses. Each button or Enter handler checks its text box and calls GetAllSmsfromDB
''' with a filter flag. That method builds a SQL string, copies the result rows into an eight-column
''' table with a serial number, binds the table to dataViewGrid and colours each row by carrier.
''' </summary>
Public Class frmImpSms
    Dim objDataTable As DataTable
    Dim objDataTabletemp As DataTable
    Dim objDataTabletemp2 As DataTable

    ''' <summary>
    ''' Set only by Reset; GetAllSmsfromDB assumes it already exists.
    ''' </summary>
    Dim objData As CData
    Dim objData2 As CData
    Dim objDatatrades As CData

    Private Sub Reset()
        On Error Resume Next
        ' If this constructor fails, the error is skipped and objData stays Nothing, so later
        ' searches return nothing.
        objData = New CData(Application.StartupPath & "\data\" & "mainshahn.tornetra")
    End Sub

    ''' <summary>
    ''' eflage selects the filter: 1 exact phone number, 2 date, 4 LIKE on the phone number, 5 date
    ''' plus amount, 6 shift. Flag 2 ignores eeDB.
    ''' </summary>
    Private Sub GetAllSmsfromDB(ByVal eeDB As String, ByVal eflage As Integer)
        ' Any failing step, such as a query run while objData is Nothing, jumps to the next line,
        ' so the grid can be left empty or partly coloured without a message.
        On Error Resume Next
        Dim i As Integer
        Dim alldata As New DataTable("temp")
        alldata.Columns.Add("الرقم")
        alldata.Columns.Add("الاسم")
        alldata.Columns.Add("المبلغ")
        alldata.Columns.Add("الشركة")
        alldata.Columns.Add("نص الرسالة")
        ' Typed as Date so the grid sorts this column by date, not as text.
        alldata.Columns.Add("التاريخ", GetType(Date))
        alldata.Columns.Add("وقت الرسالة")
        alldata.Columns.Add("مسلسل")
        Dim tx As Integer = 0
        Dim xss As String = ""
        ' With RBAll checked, xss stays empty, so every carrier is returned.
        If RBM.Checked Then
            ' Each fragment begins with " and ", so it can be spliced into any of the WHERE
            ' clauses below, just before ORDER BY.
            xss = " and ecomp = 1 "
        ElseIf RBV.Checked Then
            xss = " and ecomp = 2 "
        ElseIf RBE.Checked Then
            xss = " and ecomp = 3 "
        End If

        ' Starting from a new empty table means a flag that matches no branch, such as 3, gives
        ' zero rows instead of the previous result.
        objDataTabletemp = New DataTable
        If eflage = 1 Then
            ' Doubling single quotes keeps a quote typed by the user inside the SQL string
            ' literal.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM ImpSms where  telnum =  '" & eeDB.Replace("'", "''") & "' " & xss & "  order by eid")
        ElseIf eflage = 2 Then
            ' The date is written month/day/year between # signs using the invariant culture, so
            ' the literal does not depend on the machine's regional settings.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM ImpSms where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#  " & xss & "  order by eid")
        ElseIf eflage = 4 Then
            ' The '*' wildcards on both sides match the text anywhere in telnum; for example
            ' "5678" finds every number containing those digits.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM ImpSms where  telnum like  '*" & eeDB.Replace("'", "''") & "*' " & xss & "  order by eid")
        ElseIf eflage = 5 Then
            ' Val turns non-numeric text into 0, e.g. Val("12abc") = 12 and Val("abc") = 0, so bad
            ' input searches for 0 rather than failing.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM ImpSms where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#  and emony = " & Val(eeDB).ToString(Globalization.CultureInfo.InvariantCulture) & xss & "  order by eid")
        ElseIf eflage = 6 Then
            ' Val makes the shift a number, so "3a" searches shift 3.
            objDataTabletemp = objData.QueryDatabase("SELECT * FROM ImpSms where  sheeft = " & Val(eeDB) & xss & "  order by eid")
        End If

        If objDataTabletemp.Rows.Count > 0 Then
            Dim xxcount As Integer = objDataTabletemp.Rows.Count - 1
            For i = 0 To xxcount
                Dim r As DataRow
                r = alldata.NewRow
                r.Item(0) = objDataTabletemp.Rows(i).Item("telnum")
                r.Item(1) = objDataTabletemp.Rows(i).Item("ename")
                r.Item(2) = Val(objDataTabletemp.Rows(i).Item("emony"))
                ' An ecomp other than 1, 2 or 3 leaves the carrier cell empty, and that row then
                ' gets no colour below.
                If Val(objDataTabletemp.Rows(i).Item("ecomp")) = 1 Then
                    r.Item(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(i).Item("ecomp")) = 2 Then
                    r.Item(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(i).Item("ecomp")) = 3 Then
                    r.Item(3) = "اتصالات"
                End If
                r.Item(4) = objDataTabletemp.Rows(i).Item("smstxt")

                ' The formatted text is turned back into a Date by the Date-typed column, so any
                ' time of day in edate is dropped.
                r.Item(5) = Format(objDataTabletemp.Rows(i).Item("edate"), "yyyy/MM/dd")
                r.Item(6) = objDataTabletemp.Rows(i).Item("etime")
                tx = tx + 1
                ' Serial numbers are 1-based and follow eid order.
                r.Item(7) = tx
                alldata.Rows.Add(r)
                r = Nothing
            Next
        End If
        ' Shows the number of rows the query returned.
        lblC01.Text = objDataTabletemp.Rows.Count
        dataViewGrid.DataSource = alldata
        ' Widths are set by index and depend on the order the columns are added above.
        dataViewGrid.Columns(0).Width = 100
        dataViewGrid.Columns(1).Width = 120
        dataViewGrid.Columns(2).Width = 50
        dataViewGrid.Columns(3).Width = 150
        dataViewGrid.Columns(4).Width = 550
        dataViewGrid.Columns(5).Width = 100
        dataViewGrid.Columns(6).Width = 100
        dataViewGrid.Columns(7).Width = 50
        ' Colour is chosen from the carrier text in column 3.
        Dim x As Integer = (dataViewGrid.RowCount) - 1
        For i = 0 To x
            If dataViewGrid.Item(3, i).Value.ToString.Contains("موبينيل") = True Then
                For z = 0 To 9
                    dataViewGrid.Item(z, i).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf dataViewGrid.Item(3, i).Value.ToString.Contains("فودافون") = True Then
                For z = 0 To 9
                    dataViewGrid.Item(z, i).Style.ForeColor = Color.Red
                Next
            ElseIf dataViewGrid.Item(3, i).Value.ToString.Contains("اتصالات") = True Then
                For z = 0 To 9
                    dataViewGrid.Item(z, i).Style.ForeColor = Color.DarkGreen
                Next
            End If
        Next
    End Sub

    Private Sub frmimpsms_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Must run before any search, because it creates objData.
        Reset()
    End Sub

    Private Sub btnEdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdate.Click
        On Error Resume Next
        ' The date comes from BDate.
        GetAllSmsfromDB("ff", 2)
    End Sub

    Private Sub btnTelNum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTelNum.Click
        On Error Resume Next
        ' Length decides the search. For example, "12345678901" (11 characters) is an exact phone
        ' match, "250" (4 or fewer) is an amount on the BDate day, and "12345" (5 to 10 or over
        ' 11) is a partial phone match.
        If txtTelNum.Text.Trim.Length = 0 Then
            MsgBox("حدد رقم  او مبلغ معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        ElseIf txtTelNum.Text.Trim.Length = 11 Then
            GetAllSmsfromDB(txtTelNum.Text.Trim, 1)
            Exit Sub
        ElseIf txtTelNum.Text.Trim.Length <= 4 Then
            GetAllSmsfromDB(txtTelNum.Text.Trim, 5)
            Exit Sub
        ElseIf txtTelNum.Text.Trim.Length > 4 Then
            GetAllSmsfromDB(txtTelNum.Text.Trim, 4)
            Exit Sub
        End If
    End Sub

    Private Sub txtTelNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next
        ' Keys.Enter is 13, the same code as the carriage-return character that the Enter key
        ' produces.
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Enter with an empty box does nothing, so the warning only comes from the button.
            If txtTelNum.Text.Trim.Length > 0 Then
                btnTelNum_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub txtSheeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSheeft.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If txtSheeft.Text.Trim.Length > 0 Then
                btnSheeft_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnSheeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSheeft.Click
        If txtSheeft.Text.Trim.Length = 0 Then
            MsgBox("حدد رقم شيفت معين من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
        ElseIf txtSheeft.Text.Trim.Length > 0 Then
            GetAllSmsfromDB(txtSheeft.Text.Trim, 6)
        End If
    End Sub
End Class
