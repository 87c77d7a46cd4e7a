' Keeps a phonebook of client names, codes and phone numbers, and queues charge requests for
' 11-digit numbers, all through objData2 opened at load. Every query lands in the shared
' objDataTabletemp, so each method reads what it needs from that table before calling another
' query method. A charge is staged in two steps: btnAddNumber_Click validates the number and
' amount and fills the Prev panel, then btnOKPrev_Click inserts into okconfnums or btnNO_Click
' discards it. The company code 1, 2 or 3 saved with phonebook and charge rows comes from the RBM,
' RBV and RBE radio buttons, which the text-changed handlers set from a number's first three
' digits.
Imports System.Management

Public Class frmAddChargeIN

    Dim objData2 As CData
    Dim objDataTabletemp As DataTable
    Dim objDataBook As DataTable

    Dim CurrIndex As Integer
    ''' <summary>
    ''' Holds a success message built before the fields it quotes are cleared, so it can still be
    ''' shown afterwards.
    ''' </summary>
    Dim Tempstr As String
    ''' <summary>
    ''' Under On Error Resume Next a failed open leaves objData2 unset with no message, and later
    ''' queries then fail silently too.
    ''' </summary>
    Private Sub Reset()
        On Error Resume Next
        objData2 = New CData(Application.StartupPath + "\data\mainshahn.tornetra")
    End Sub

    ''' <summary>
    ''' Adds gainValue only up to the GainMonyLem threshold; if the threshold were 10 and gainValue
    ''' 0.5, an amount of 5 would give 5.5 while 15 would stay 15.
    ''' </summary>
    Private Function GetMonyVal(ByVal EEmony As Double) As Double
        If EEmony <= GainMonyLem Then
            Return EEmony + gainValue
        Else
            Return EEmony
        End If
    End Function

    ''' <summary>
    ''' Clearing first lets repeated calls refill the name combo without duplicates; only etype 1
    ''' rows are listed, one entry per distinct name in alphabetical order.
    ''' </summary>
    Private Sub LoadAllComps()
        On Error Resume Next
        txtEname.Items.Clear()
        objDataTabletemp = objData2.QueryDatabase("SELECT distinct ename FROM phonebook where etype = 1 order by ename")
        For J As Integer = 0 To objDataTabletemp.Rows.Count - 1
            txtEname.Items.Add(objDataTabletemp.Rows(J).Item("ename"))
        Next
    End Sub

    ''' <summary>
    ''' Takes the last row of the ascending distinct codes and adds one, so codes 1, 2 and 7 give 8;
    ''' an empty phonebook gives 1.
    ''' </summary>
    Private Function GetNextCode() As Integer
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT distinct ecode FROM phonebook order by ecode")
        If objDataTabletemp.Rows.Count - 1 >= 0 Then
            GetNextCode = Val(objDataTabletemp.Rows(objDataTabletemp.Rows.Count - 1).Item("ecode")) + 1
        Else
            GetNextCode = 1
        End If
    End Function

    ''' <summary>
    ''' Adds month, day, hour and minute, then appends the seconds as text and converts back; a sum
    ''' of 31 and second 7 give "317", which is 317.
    ''' </summary>
    Private Function GetEidToday() As Integer
        Dim mm As Integer = Today.Month
        Dim dd As Integer = Today.Day
        Dim hh As Integer = TimeOfDay.Hour
        Dim mn As Integer = TimeOfDay.Minute
        Dim ss As Integer

        ss = TimeOfDay.Second
        GetEidToday = Val(((mm + dd + hh + mn).ToString + ss.ToString))
    End Function

    ''' <summary>
    ''' Exact match on the number; single quotes are doubled so the value stays inside the SQL
    ''' literal. The code is copied out before GetClientData replaces objDataTabletemp, and that
    ''' call then loads the name and every number for that code.
    ''' </summary>
    Private Sub FindtelNumber(ByVal eeeR As String)
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where telnum = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0).Item("ecode")
            GetClientData()
        End If
    End Sub
    ''' <summary>
    ''' Same as FindtelNumber but matched on the exact name; when several rows share a name, the
    ''' first row's code wins.
    ''' </summary>
    Private Sub FindEname(ByVal eeeR As String)
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where ename = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0).Item("ecode")
            GetClientData()
        End If
    End Sub

    ''' <summary>
    ''' Unlike GetClientData this lookup ignores etype, so a number stored under any type returns
    ''' its name; no row returns fixed text instead of an empty string.
    ''' </summary>
    Private Function GetClientName(ByVal eeeR As String) As String
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where telnum = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            Return objDataTabletemp.Rows(0).Item("ename")
        Else
            Return "غير مسجل"
        End If
    End Function

    ''' <summary>
    ''' A code of zero or non-numeric text (Val gives 0) exits before anything is cleared; Val also
    ''' drops trailing non-digits, so "12a" looks up 12.
    ''' </summary>
    Private Sub GetClientData()
        On Error Resume Next
        If Val(txtEcode.Text) <= 0 Then
            Exit Sub
        End If
        Dim temprows As Integer
        ' Cleared before querying so a code with no etype 1 rows leaves the fields blank rather
        ' than showing the previous client.
        txtEname.Text = ""
        txtTelNum.Text = ""
        lstTelNums.Items.Clear()
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where etype = 1 and  ecode = " & Val(txtEcode.Text))
        temprows = objDataTabletemp.Rows.Count
        If temprows > 0 Then
            txtEname.Text = objDataTabletemp.Rows(0).Item("ename")
            ' Same condition as the first query; every matching row adds its number to the list.
            objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where  etype = 1 and  ecode = " & Val(txtEcode.Text))
            temprows = objDataTabletemp.Rows.Count
            If temprows > 0 Then
                For T As Integer = 0 To temprows - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(T).Item("telnum"))
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Neither txtEname nor txtEcode is cleared here, so when no row matches the previous code
    ''' stays in txtEcode.
    ''' </summary>
    Private Sub GetClientDataName()
        On Error Resume Next
        If txtEname.Text.Trim = "" Then
            Exit Sub
        End If
        Dim temprows As Integer
        txtTelNum.Text = ""
        lstTelNums.Items.Clear()
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where etype = 1 and  ename = '" + txtEname.Text.Trim.Replace("'", "''") + "'")
        temprows = objDataTabletemp.Rows.Count
        If temprows > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0).Item("ecode")
            objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where  etype = 1 and  ename = '" + txtEname.Text.Trim.Replace("'", "''") + "'")
            temprows = objDataTabletemp.Rows.Count
            If temprows > 0 Then
                For T As Integer = 0 To temprows - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(T).Item("telnum"))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True and names the existing owner and code when the number is already stored under
    ''' any type; callers treat True as a reason to stop.
    ''' </summary>
    Private Function chkNumberFb4(ByVal eeeR As String) As Boolean
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where telnum = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            MsgBox("الرقم موجود من قبل باسم" & objDataTabletemp.Rows(0).Item("ename") & " كود " & objDataTabletemp.Rows(0).Item("ecode"), MsgBoxStyle.Critical, "برنامج الشحن")
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The amount must appear in allowedMoney for the company code chosen by the radio buttons. The
    ''' Double passed in is converted to Integer with banker's rounding, so 10.4 is checked as 10
    ''' and 2.5 as 2.
    ''' </summary>
    Private Function chkThisValue(ByVal eeeR As Integer) As Boolean
        On Error Resume Next
        Dim tempcomp As Integer
        If RBM.Checked = True Then
            tempcomp = 1
        ElseIf RBV.Checked = True Then
            tempcomp = 2
        Else
            tempcomp = 3
        End If
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM allowedMoney where ecode = " & tempcomp & " and emony = " & eeeR & "")
        If objDataTabletemp.Rows.Count <= 0 Then
            MsgBox("قيمة شحن غير مسموحة فى هذة الشركة", MsgBoxStyle.Critical, "برنامج الشحن")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Reset must run first because LoadAllComps queries through objData2.
    ''' </summary>
    Private Sub frmAddChargeIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
        LoadAllComps()
    End Sub


    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        On Error Resume Next
        ' Enter moves on only once 11 digits are present; otherwise it falls into the filter below
        ' and is dropped like any other non-digit, while Backspace always passes.
        If Asc(e.KeyChar) = 13 And txtNumber.Text.Length = 11 Then
            txtEmony.Focus()
        ElseIf Not Asc(e.KeyChar) = 8 Then
            'DO NOT ACCEPT NON-NUMERIC entries
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    Private Sub txtNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.LostFocus
        On Error Resume Next
        ' Fills the name only when empty, so a name already set by choosing from lstTelNums is not
        ' looked up again.
        If lblClientName.Text = "" And txtNumber.Text.Length = 11 Then
            lblClientName.Text = GetClientName(txtNumber.Text)
        End If
    End Sub

    Private Sub txtNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.TextChanged
        On Error Resume Next
        ' Shortening the number to one character or fewer clears the name, so a new number gets a
        ' fresh lookup on LostFocus.
        If txtNumber.Text.Length <= 1 Then
            lblClientName.Text = ""
        End If

        ' Prefixes 012, 010 and 011 select company 1, 2 or 3; any other prefix leaves the previous
        ' choice unchanged.
        If txtNumber.Text.Length >= 3 Then
            If txtNumber.Text.Substring(0, 3) = "012" Then
                RBM.Checked = True
                RBV.Checked = False
                RBE.Checked = False
            Else
                If txtNumber.Text.Substring(0, 3) = "010" Then
                    RBM.Checked = False
                    RBV.Checked = True
                    RBE.Checked = False
                Else
                    If txtNumber.Text.Substring(0, 3) = "011" Then
                        RBM.Checked = False
                        RBV.Checked = False
                        RBE.Checked = True
                    End If
                End If
            End If

        End If
    End Sub


    Private Sub txtEcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEcode.KeyPress
        On Error Resume Next
        ' Enter loads the client for the code and moves to the name only if numbers were found;
        ' the Enter key itself is then removed by the digit filter.
        If Asc(e.KeyChar) = 13 Then
            GetClientData()
            If lstTelNums.Items.Count > 0 Then
                txtEname.Focus()
            End If
        End If
        If Not Asc(e.KeyChar) = 8 Then
            'DO NOT ACCEPT NON-NUMERIC entries
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    Private Sub txtTelNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next
        ' Enter runs the same search as btnSearch; the key is then discarded by the filter.
        If Asc(e.KeyChar) = 13 Then
            btnSearch_Click(sender, e)
        End If
        If Not Asc(e.KeyChar) = 8 Then
            'DO NOT ACCEPT NON-NUMERIC entries
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub


    Private Sub btnEmon3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon3.Click
        On Error Resume Next
        txtEmony.Text = "3"
    End Sub

    Private Sub btnEmon5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon5.Click
        txtEmony.Text = "5"

    End Sub

    Private Sub btnEmon10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon10.Click
        txtEmony.Text = "10"
    End Sub

    Private Sub btnAddNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNumber.Click
        On Error Resume Next
        ' Checks run in order: length, positive amount, retail limit, then allowedMoney; the first
        ' failure stops the request.
        If txtNumber.Text.Length <> 11 Then
            MsgBox("خطء فى الرقم", MsgBoxStyle.Critical, "برنامج الشحن")
            Exit Sub
        End If
        If Val(txtEmony.Text) <= 0 Then
            MsgBox("ادخل المبلغ", MsgBoxStyle.Critical, "برنامج الشحن")
            Exit Sub
        End If
        ' Over DefTypeMony the user must confirm; 7 is the No result of the Yes/No box.
        If Val(txtEmony.Text) > DefTypeMony Then
            Dim ansa As Integer = MsgBox("المبلغ اكبر من الحد المسموح به للقطاعى هل تريد الاستمرار", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "برنامج الشحن")
            If ansa = 7 Then
                Exit Sub
            End If
        End If
        If Not chkThisValue(Val(txtEmony.Text)) Then
            Exit Sub
        End If

        ' Only stages the request in the Prev panel; nothing is written until btnOKPrev_Click.
        If txtNumber.Text.Trim.Length = 11 Then

            txtNumPrev.Text = txtNumber.Text.Trim
            ' Stores Val of the amount, so "5.50" appears as 5.5.
            txtPrevMony.Text = Val(txtEmony.Text)
            Prev.Visible = True

            btnOKPrev.Focus()
            Exit Sub
        Else

        End If

    End Sub

    ''' <summary>
    ''' No rows exist yet for the new code, so GetClientData clears the name, number and list, ready
    ''' for a new client.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        On Error Resume Next
        txtEcode.Text = GetNextCode()
        GetClientData()
        lblInfo.Text = ""
    End Sub


    Private Sub btnEmon2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon2.Click
        txtEmony.Text = "2"
    End Sub

    Private Sub btnEmon4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon4.Click
        txtEmony.Text = "4"
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        On Error Resume Next
        ' Name, code and number are all required, and a number already in the phonebook is
        ' refused.
        If txtEname.Text.Trim.Length <= 0 Or txtEcode.Text.Trim.Length <= 0 Or txtTelNum.Text.Trim.Length <= 0 Then
            MsgBox("اكمل البيانات الناقصة من فضلك", MsgBoxStyle.Critical, "برنامج الشحن")
            Exit Sub
        End If
        If chkNumberFb4(txtTelNum.Text.Trim) Then
            Exit Sub
        End If
        Dim tempcomp As Integer
        If RBM.Checked = True Then
            tempcomp = 1
        ElseIf RBV.Checked = True Then
            tempcomp = 2
        Else
            tempcomp = 3
        End If

        ' Clears Err so the check after the insert reflects only that command; on failure the
        ' method stops without a message.
        Err.Clear()
        ' Uses the typed code as is, so an existing client's code adds one more number to that
        ' client; rows are always saved as etype 1.
        objData2.DatabaseCommand("Insert Into phonebook (ecode,ecomp,telnum,etype ,ename) Values (" & Val(txtEcode.Text.Trim) & "," & tempcomp & ",'" & txtTelNum.Text.Trim.Replace("'", "''") & "',1,'" & txtEname.Text.Trim.Replace("'", "''") & "')")
        If Err.Number <> 0 Then Exit Sub
        ' Built before GetClientData, which clears txtTelNum and txtEname.
        Tempstr = "تم اضافة الرقم  " & txtTelNum.Text.Trim & " الى العميل " & txtEname.Text.Trim & " بنجاح "
        GetClientData()
        lblInfo.Text = Tempstr
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        On Error Resume Next
        If txtTelNum.Text.Trim = "" Then Exit Sub
        ' Deletes every row with this number, whatever its client or type.
        objData2.DatabaseCommand("delete from phonebook where telnum = '" + txtTelNum.Text.Trim.Replace("'", "''") + "' ")
        If Err.Number <> 0 Then Exit Sub
        MsgBox("تم الحذف", MsgBoxStyle.Information, "برنامج الشحن")
    End Sub

    Private Sub txtEname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEname.Click
        GetClientDataName()
    End Sub

    Private Sub txtEname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEname.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            GetClientDataName()
            txtTelNum.Focus()
        End If
    End Sub

    ''' <summary>
    ''' An 11-digit number takes precedence; the name is used only when its untrimmed length exceeds
    ''' three characters.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        On Error Resume Next
        If txtTelNum.Text.Trim.Length = 11 Then
            FindtelNumber(txtTelNum.Text.Trim)
            Exit Sub
        End If
        If txtEname.Text.Length > 3 Then
            FindEname(txtEname.Text.Trim)
            Exit Sub
        End If
    End Sub

    Private Sub btnEmon15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon15.Click
        txtEmony.Text = "15"

    End Sub


    ''' <summary>
    ''' Runs without On Error Resume Next, so an error in the insert is raised rather than skipped.
    ''' </summary>
    Private Sub btnOKPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKPrev.Click
        lblInfo.Text = ""

        Dim tempcomp As Integer
        If RBM.Checked = True Then
            tempcomp = 1
        ElseIf RBV.Checked = True Then
            tempcomp = 2
        Else
            tempcomp = 3
        End If
        ' Stores the raw amount in emony and the GetMonyVal result in emonyval, the company in
        ' kcode and GetEidToday in kid; the date is formatted MM/dd/yyyy with the invariant
        ' culture inside # delimiters so it is read as a date literal.
        objData2.DatabaseCommand("Insert Into okconfnums (etel,etime,edate,ecode,ename,enum,emony,etype,kcode,emonyval,kid) Values ('" & txtNumPrev.Text.Trim.Replace("'", "''") & "','" & TimeOfDay.TimeOfDay.ToString() & "',#" & Today.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'0','" & lblClientName.Text.Trim.Replace("'", "''") & "','0'," & Val(txtPrevMony.Text) & ",1," & tempcomp & " , " & GetMonyVal(Val(txtPrevMony.Text)) & " , " & GetEidToday() & " )")

        Tempstr = "تم اضافة طلب شحن مبلغ  " & Val(txtPrevMony.Text) & " الى الرقم " & txtNumPrev.Text.Trim & " بنجاح "

        ' Clearing txtEmony fires its TextChanged, which empties lblInfo, so the message is
        ' assigned at the end.
        txtNumber.Text = ""
        txtEmony.Text = ""

        Prev.Visible = False
        txtNumPrev.Text = ""
        txtPrevMony.Text = ""
        txtNumber.Focus()
        lblInfo.Text = Tempstr
        ' Each open charge form is told to reread its numbers; the handle check skips forms that
        ' were never shown.
        If frmCharge.IsHandleCreated Then
            frmCharge.btnReadNums_Click(sender, e)
        End If

        If frmChargeE.IsHandleCreated Then
            frmChargeE.btnReadNums_Click(sender, e)
        End If
        If frmChargeS.IsHandleCreated Then
            frmChargeS.btnReadNums_Click(sender, e)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same prefix mapping as txtNumber, so a saved phonebook row gets the company of the number
    ''' being saved.
    ''' </summary>
    Private Sub txtTelNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTelNum.TextChanged
        If txtTelNum.Text.Length >= 3 Then
            If txtTelNum.Text.Substring(0, 3) = "012" Then
                RBM.Checked = True
                RBV.Checked = False
                RBE.Checked = False
            Else
                If txtTelNum.Text.Substring(0, 3) = "010" Then
                    RBM.Checked = False
                    RBV.Checked = True
                    RBE.Checked = False
                Else
                    If txtTelNum.Text.Substring(0, 3) = "011" Then
                        RBM.Checked = False
                        RBV.Checked = False
                        RBE.Checked = True
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter with a positive amount starts btnAddNumber_Click; the period is allowed for decimal
    ''' amounts, and Enter with no amount is dropped by the filter.
    ''' </summary>
    Private Sub txtEmony_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmony.KeyPress
        If Asc(e.KeyChar) = 13 And Val(txtEmony.Text) > 0 Then
            btnAddNumber_Click(sender, e)
        ElseIf Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 46 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    Private Sub lstTelNums_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTelNums.SelectedIndexChanged
        If lstTelNums.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' The chosen number is copied to both the phonebook and charge boxes, and its owner is
        ' looked up again.
        txtTelNum.Text = lstTelNums.Items.Item(lstTelNums.SelectedIndex)
        txtNumber.Text = lstTelNums.Items.Item(lstTelNums.SelectedIndex)
        lblClientName.Text = GetClientName(txtNumber.Text)
        ' The number may be stored under another name; on a mismatch both boxes are cleared and
        ' the list is rebuilt from the typed name.
        If lblClientName.Text.Trim <> txtEname.Text.Trim Then
            lblInfo.Text = "حدد العميل بشكل صحيح"
            lblClientName.Text = ""
            txtTelNum.Text = ""
            txtNumber.Text = ""
            GetClientDataName()
            Exit Sub
        End If

        lblInfo.Text = ""
    End Sub

    Private Sub txtEmony_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmony.TextChanged
        ' Any edit of the amount clears the last status message.
        lblInfo.Text = ""
    End Sub

    Private Sub txtEname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEname.SelectedIndexChanged

    End Sub

    Private Sub txtEcode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEcode.TextChanged

    End Sub

    ''' <summary>
    ''' Discards the staged request; nothing has been written to okconfnums at this point.
    ''' </summary>
    Private Sub btnNO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNO.Click
        txtNumber.Text = ""
        txtEmony.Text = ""
        Prev.Visible = False
        txtNumPrev.Text = ""
        txtPrevMony.Text = ""
        txtNumber.Focus()
    End Sub
End Class
