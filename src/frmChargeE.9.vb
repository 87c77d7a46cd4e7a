' Event handlers for a form that keeps client phone numbers in the phonebook table, stages a
' charge amount for a number and records it in okconfnums, and sends AT commands to modems on
' three serial ports, SPM, SPV and SPE. A charge takes two steps: btnAddNumber validates the
' number and amount, copies them into txtNumPrev/txtPrevMony and shows the Prev panel. btnOKPrev
' then inserts that staged pair, and btnNO discards it. The radio buttons RBM/RBV/RBE are set from
' the number prefix and are read by both save and confirm. Several handlers run under On Error
' Resume Next and detect database failures through Err.Number.
Imports System.Management
Partial Class frmChargeE
    Inherits System.Windows.Forms.Form

    Private Sub btnAddNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNumber.Click
        On Error Resume Next
        ' The length is checked untrimmed here but trimmed at the later check, so a 10-digit
        ' number with a trailing space passes here, fails there, and nothing happens with no
        ' message.
        If txtNumber.Text.Length <> 11 Then
            MsgBox("خطء فى الرقم", MsgBoxStyle.Critical, "نجم المبيعات")

            Exit Sub
        Else
            ' Val reads only the leading numeric part: "abc" gives 0 and stops here, while "25x"
            ' gives 25.
            If Val(txtEmony.Text) <= 0 Then
                MsgBox("ادخل المبلغ", MsgBoxStyle.Critical, "نجم المبيعات")
                Exit Sub
            End If
            ' An amount below DefTypeMony needs confirmation, and answering No abandons the add.
            If Val(txtEmony.Text) < DefTypeMony Then
                Dim x As Integer
                x = MsgBox("المبلغ اصغر من الحد المسموح به للجملة هل تريد الاستمرار", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "نجم المبيعات")
                If x = vbNo Then
                    Exit Sub
                End If
            End If
            If txtNumber.Text.Trim.Length = 11 Then

                txtNumPrev.Text = txtNumber.Text.Trim
                txtPrevMony.Text = Val(txtEmony.Text)
                ' CInt uses banker's rounding, so 12.5 is passed as 12, while txtPrevMony keeps
                ' 12.5, and that is the value btnOKPrev records.
                ShowSecPrev(CInt(Val(txtEmony.Text)), txtNumber.Text.Trim)
                ' Prev holds the staged number and amount until btnOKPrev or btnNO hides it.
                Prev.Visible = True
                btnOKPrev.Focus()
            End If

        End If
    End Sub


    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        On Error Resume Next
        txtEcode.Text = GetNextCode()
        Call GetClientData()
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        On Error Resume Next
        ' Or evaluates all three tests, and any empty field blocks the save.
        If txtEname.Text.Trim.Length <= 0 Or txtEcode.Text.Trim.Length <= 0 Or txtTelNum.Text.Trim.Length <= 0 Then
            MsgBox("اكمل البيانات الناقصة من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' When chkNumberFb4 returns True for the number, the save stops without a message here.
        If chkNumberFb4(txtTelNum.Text.Trim) Then
            Exit Sub
        End If
        ' The code written to ecomp follows the radio buttons: RBM gives 1, RBV gives 2, and
        ' anything else gives 3.
        Dim Etyp As Integer
        If RBM.Checked Then
            Etyp = 1
        ElseIf RBV.Checked Then
            Etyp = 2
        Else
            Etyp = 3
        End If
        ' Under On Error Resume Next, Err keeps older errors, so it is cleared first and the check
        ' below reflects only this insert.
        Err.Clear()
        ' Single quotes are doubled to keep the text inside the SQL literals, and Val turns a
        ' non-numeric code into 0.
        objDataSHN.DatabaseCommand("Insert Into phonebook (ecode,ecomp,telnum,etype ,ename) Values (" & Val(txtEcode.Text.Trim) & "," & Etyp & ",'" & txtTelNum.Text.Trim.Replace("'", "''") & "',2,'" & txtEname.Text.Trim.Replace("'", "''") & "')")
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' Tempstr receives the success text; nothing in this handler displays it.
        Tempstr = "تم اضافة الرقم  " & txtTelNum.Text.Trim & " الى العميل " & txtEname.Text.Trim & " بنجاح "
        Call GetClientData()

    End Sub


    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        On Error Resume Next
        If (txtTelNum.Text.Trim = "") Then
            Exit Sub
        End If
        Err.Clear()
        ' Every phonebook row with this telnum is removed, whichever client it belongs to.
        objDataSHN.DatabaseCommand("delete from phonebook where telnum = '" & txtTelNum.Text.Trim.Replace("'", "''") & "' ")
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' This message appears even when no row matched.
        MsgBox("تم الحذف", MsgBoxStyle.Information, "نجم المبيعات")
    End Sub

    Private Sub txtEname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEname.Click
        Call GetClientDataName()
    End Sub

    Private Sub txtEname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEname.KeyPress
        On Error Resume Next
        ' Keys.Enter has the value 13, the character code of Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            Call GetClientDataName()
            txtTelNum.Focus()
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        On Error Resume Next
        ' A full 11-digit number takes priority; otherwise the name must be longer than 3
        ' characters, a length measured before trimming.
        If txtTelNum.Text.Trim.Length = 11 Then
            FindtelNumber(txtTelNum.Text.Trim)
        ElseIf txtEname.Text.Length > 3 Then
            FindEname(txtEname.Text.Trim)
        End If

    End Sub

    Private Sub btnOKPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKPrev.Click
        Dim Tp As Integer
        If RBM.Checked = True Then
            Tp = 1
        ElseIf RBV.Checked = True Then
            Tp = 2
        Else
            Tp = 3
        End If
        ' No error trap is active here, so a failed insert raises. The date is sent in MM/dd/yyyy
        ' invariant form between # delimiters, and the amount comes from the staged txtPrevMony,
        ' not txtEmony.
        objDataSHN.DatabaseCommand("Insert Into okconfnums (etel,etime,edate,ecode,ename,enum,emony,etype,kcode,emonyval,kid) Values ('" & txtNumPrev.Text.Trim.Replace("'", "''") & "','" & TimeOfDay.TimeOfDay.ToString & "',#" & Today.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'0','" & lblClientName.Text.Trim.Replace("'", "''") & "','0'," & Val(txtPrevMony.Text) & ",2," & Tp & " , " & GetMonyVal(Val(txtPrevMony.Text)) & " , " & GetEidToday() & " )")
        txtNumber.Text = ""
        txtEmony.Text = ""
        Prev.Visible = False
        ShowSecOK()
        txtNumPrev.Text = ""
        txtPrevMony.Text = ""
        txtNumber.Focus()
        ' The list of recorded numbers is reloaded after each confirmation.
        btnReadNums_Click(sender, e)
    End Sub

    Private Sub txtTelNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTelNum.TextChanged
        ' Substring(0, 3) throws on shorter text, hence the guard. A number with any other prefix
        ' leaves the radio buttons as they were.
        If txtTelNum.Text.Length >= 3 Then
            If txtTelNum.Text.Substring(0, 3) = "012" Then
                RBM.Checked = True
                RBV.Checked = False
                RBE.Checked = False
            ElseIf txtTelNum.Text.Substring(0, 3) = "010" Then
                RBM.Checked = False
                RBV.Checked = True
                RBE.Checked = False
            ElseIf txtTelNum.Text.Substring(0, 3) = "011" Then
                RBM.Checked = False
                RBV.Checked = False
                RBE.Checked = True
            End If
        End If
    End Sub

    Private Sub txtEmony_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmony.KeyPress
        ' Enter with a positive amount submits. Otherwise only backspace (8), '.' (46) and digits
        ' 48–57 get through, so Enter with a zero amount is swallowed.
        If Asc(e.KeyChar) = 13 And Val(txtEmony.Text) > 0 Then
            Call btnAddNumber_Click(sender, e)
        ElseIf Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 46 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.KeyChar = ""
            End If
        End If
    End Sub

    Private Sub lstTelNums_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTelNums.SelectedIndexChanged
        If lstTelNums.SelectedIndex >= 0 Then
            ' Setting txtTelNum.Text fires txtTelNum_TextChanged, which updates the radio buttons.
            txtTelNum.Text = lstTelNums.Items(lstTelNums.SelectedIndex)
            txtNumber.Text = lstTelNums.Items(lstTelNums.SelectedIndex)
            lblClientName.Text = GetClientName(txtNumber.Text)
            ' If the number belongs to a different client than the typed name, the selection is
            ' undone and the client's data is reloaded.
            If lblClientName.Text.Trim <> txtEname.Text.Trim Then
                lblClientName.Text = ""
                txtTelNum.Text = ""
                txtNumber.Text = ""
                Call GetClientDataName()

            End If
        End If
    End Sub

    Private Sub ConfNums_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ConfNums.CellContentClick
        ' Only clicks in the first four columns count; column 8 of the clicked row supplies the
        ' value put in lblDelKid.
        If e.ColumnIndex < 4 Then
            lblDelKid.Text = ConfNums.Item(8, e.RowIndex).Value
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both the content double-click and the cell double-click.
    ''' </summary>
    Private Sub ConfNums_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ConfNums.CellContentDoubleClick, ConfNums.CellDoubleClick
        If e.ColumnIndex < 4 Then
            lblDelKid.Text = ConfNums.Item(8, e.RowIndex).Value
        End If
    End Sub

    Private Sub btnSmsM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmsM.Click
        Dim T As String
        Dim Num As String
        Num = InputBox("ادخل رقم المحمول", "نجم المبيعات")
        ' InputBox returns an empty string on Cancel, which fails this check; the notice is
        ' prepended, so the newest line stays on top of txtInfo.
        If Num.Length <> 11 Then
            txtInfo.Text = "لم يتم الاتصال" & vbCrLf & txtInfo.Text
            Exit Sub
        End If
        ' ATD followed by the number and ';' asks the modem to place a voice call.
        T = "ATD" & Num & ";"
        ' WriteLine also appends the port's NewLine after the explicit carriage return.
        SPM.WriteLine(T & Chr(13))
        Application.DoEvents()
    End Sub
    Private Sub btnSmsV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmsV.Click
        Dim msg As String
        Dim T As String
        Dim Num As String
        Num = InputBox("ادخل رقم المحمول", "نجم المبيعات")
        If Num.Length <> 11 Then
            txtInfo.Text = "لم يتم ارسال اى رسائل" & vbCrLf & txtInfo.Text
            Exit Sub
        End If
        msg = "CYVELIA iCHARGE MESSAGE"
        ' The SMS sequence sets text mode with AT+CMGF=1, gives the recipient with AT+CMGS, then
        ' sends the body ended by Chr(26) (Ctrl-Z). Each 500 ms sleep gives the modem time to
        ' respond, and the UI thread blocks during it.
        SPV.WriteLine("AT+CMGF=1" & Chr(13) & Chr(10))
        System.Threading.Thread.Sleep(500)
        SPV.WriteLine("AT+CMGS=""" & Num & """" & Chr(13) & Chr(10))
        System.Threading.Thread.Sleep(500)
        SPV.WriteLine(msg & Chr(13) & Chr(10) & Chr(26))
        System.Threading.Thread.Sleep(500)
    End Sub

    Private Sub btnSmsE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmsE.Click
        Dim T As String
        Dim Num As String
        Num = InputBox("ادخل رقم المحمول", "نجم المبيعات")
        If Num.Length <> 11 Then
            txtInfo.Text = "لم يتم الاتصال" & vbCrLf & txtInfo.Text
            Exit Sub
        End If
        T = "ATD" & Num & ";"
        SPE.WriteLine(T & Chr(13))
        Application.DoEvents()
    End Sub

    Private Sub btnImpSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpSms.Click
        ' An already created window is brought forward instead of being shown a second time.
        If frmImpSms.IsHandleCreated Then
            frmImpSms.BringToFront()
        Else
            frmImpSms.Show()
        End If
    End Sub

    Private Sub txtEname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEname.SelectedIndexChanged
    End Sub

    Private Sub txtEmony_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmony.TextChanged

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' CurrTimeVV goes up by one per tick. Once it reaches 5, the timer stops, frmTornetra is
        ' shown modally, and End terminates the application after that dialog closes.
        If CurrTimeVV >= 5 Then
            Timer1.Enabled = False
            frmTornetra.ShowDialog()
            End
        Else
            CurrTimeVV = CurrTimeVV + 1
        End If
    End Sub

    ''' <summary>
    ''' The staged pair is discarded without writing anything to the database.
    ''' </summary>
    Private Sub btnNO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNO.Click
        txtNumber.Text = ""
        txtEmony.Text = ""
        Prev.Visible = False
        ShowSecNO()
        txtNumPrev.Text = ""
        txtPrevMony.Text = ""
        txtNumber.Focus()
    End Sub

    Private Sub btn3GE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GE.Click
        ' The same configuration command is sent to each port by its own button, followed by a 300
        ' ms pause.
        SPE.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & Chr(13))
        System.Threading.Thread.Sleep(300)
    End Sub

    Private Sub btn3GV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GV.Click
        SPV.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & Chr(13))
        System.Threading.Thread.Sleep(300)
    End Sub

    Private Sub btn3GM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GM.Click
        SPM.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & Chr(13))
        System.Threading.Thread.Sleep(300)
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If frmPreview.IsHandleCreated Then
            frmPreview.BringToFront()
        Else
            frmPreview.Show()
        End If

    End Sub

End Class
