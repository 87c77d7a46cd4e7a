' Handles a form that queues a charge for a phone number, keeps a phone book of client numbers,
' and sends commands to three serial modems. A number and amount are checked in btnAddNumber_Click
' and copied into the Prev panel. btnOKPrev_Click then writes them to okconfnums, while
' btnNO_Click discards them, and both clear the panel. Phone book rows are added or removed with
' SQL built by joining strings, with single quotes doubled. The radio buttons RBM, RBV and RBE
' choose the line type (1, 2 or 3) stored with each record, and the number's first three digits
' set them.
Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

#Region " objData"
#End Region
#Region "Global Text"
#End Region

#Region "DataEntry"

    Private Sub btnAddNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNumber.Click
        ' With On Error Resume Next, a failure in any call below, such as chkThisValue or
        ' ShowSecPrev, does not stop the handler; execution carries on at the next statement.
        On Error Resume Next
        ' The length is tested on the untrimmed text here, while the preview block below tests the
        ' trimmed text, so both must hold for the preview to open.
        If txtNumber.Text.Length <> 11 Then
            MsgBox("خطء فى الرقم", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
            

        End If
        ' Val reads only the leading numeric part, so empty or non-numeric text gives 0 and is
        ' rejected, while "5x" gives 5.
        If Val(txtEmony.Text) <= 0 Then
            MsgBox("ادخل المبلغ", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' Amounts above DefTypeMony go on only after the user answers Yes; with DefTypeMony at 10,
        ' an amount of 15 prompts and 10 does not.
        If Val(txtEmony.Text) > DefTypeMony Then
            Dim LC As Int32
            LC = MsgBox("المبلغ اكبر من الحد المسموح به للقطاعى هل تريد الاستمرار", vbQuestion + vbYesNo, "نجم المبيعات")
            If LC = vbNo Then
                Exit Sub
            End If
        End If


        ' chkThisValue has the last word on the amount; a False result stops here without any
        ' message from this handler.
        If Not chkThisValue(Val(txtEmony.Text)) Then
            Exit Sub
        End If

        ' Copies the checked number and amount into the preview fields that btnOKPrev_Click reads,
        ' so the saved record uses these copies rather than txtNumber and txtEmony.
        If txtNumber.Text.Trim.Length = 11 Then
            txtNumPrev.Text = txtNumber.Text.Trim
            txtPrevMony.Text = Val(txtEmony.Text)
            ' The preview background takes the colour of the chosen line's radio button, and GbEts
            ' is shown only for the RBE line.
            If RBM.Checked Then
                Prev.BackColor = RBM.ForeColor
            ElseIf RBV.Checked Then
                Prev.BackColor = RBV.ForeColor
            ElseIf RBE.Checked Then
                Prev.BackColor = RBE.ForeColor
            End If
            If RBE.Checked Then
                GbEts.Visible = True
            Else
                GbEts.Visible = False
            End If
            Prev.Visible = True
            ShowSecPrev(Val(txtEmony.Text), txtNumber.Text)
            ' Focus moves to btnOKPrev, so pressing Enter next confirms the preview.
            btnOKPrev.Focus()

        Else
        End If


    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        On Error Resume Next
        ' Fills in a new code from GetNextCode, then refreshes client data through GetClientData.
        txtEcode.Text = GetNextCode()
        GetClientData()
    End Sub

    ''' <summary>
    ''' The preset amount buttons only fill txtEmony; the amount is checked later, in
    ''' btnAddNumber_Click.
    ''' </summary>
    Private Sub btnEmon2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon2.Click
        txtEmony.Text = "2"
    End Sub

    Private Sub btnEmon4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon4.Click
        txtEmony.Text = "4"
    End Sub


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        On Error Resume Next
        ' Or evaluates all three tests, and any blank name, code or telephone number aborts the
        ' save.
        If txtEname.Text.Trim.Length <= 0 Or txtEcode.Text.Trim.Length <= 0 Or txtTelNum.Text.Trim.Length <= 0 Then
            MsgBox("اكمل البيانات الناقصة من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' A True result from chkNumberFb4 for the trimmed telephone number stops the insert.
        If chkNumberFb4(txtTelNum.Text.Trim) Then
            Exit Sub
        End If
        ' Line type code: 1 for RBM, 2 for RBV, and 3 otherwise, which covers RBE or no button
        ' checked.
        Dim xType As Int32
        If RBM.Checked Then
            xType = 1
        ElseIf RBV.Checked Then
            xType = 2
        Else
            xType = 3
        End If
        ' Err is cleared just before the insert, so the check after it reflects only
        ' DatabaseCommand and not errors skipped earlier.
        Err.Clear()
        ' ecode goes through Val, so non-numeric text becomes 0; text values have single quotes
        ' doubled; etype is always 1 and ecomp carries the line type. For example, code 7, RBV,
        ' number 01012345678 and name O'Neil give Values (7,2,'01012345678',1,'O''Neil').
        objDataSHN.DatabaseCommand("Insert Into phonebook (ecode,ecomp,telnum,etype ,ename) Values (" & _
                              Val(txtEcode.Text.Trim) & "," & _
                              xType & ",'" & _
                              Replace(txtTelNum.Text.Trim, "'", "''") & "',1,'" & _
                              Replace(txtEname.Text.Trim, "'", "''") & "')")
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' Tempstr receives a success message naming the number and the client; it is not displayed
        ' by this handler.
        Tempstr = "تم اضافة الرقم  " & txtTelNum.Text.Trim & " الى العميل " & txtEname.Text.Trim & " بنجاح "
        Call GetClientData()

    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        On Error Resume Next
        If txtTelNum.Text.Trim = "" Then Exit Sub
        ' Deletes every phonebook row with this telephone number, whichever client it belongs to.
        objDataSHN.DatabaseCommand("delete from phonebook where telnum = '" & Replace(txtTelNum.Text.Trim, "'", "''") & "' ")
        ' The confirmation appears only if the delete raised no error, so a delete that matched no
        ' rows still reports success.
        If Err.Number <> 0 Then Exit Sub
        MsgBox("تم الحذف", MsgBoxStyle.Information, "نجم المبيعات")
    End Sub


    Private Sub txtEname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEname.Click
        Call GetClientDataName()
    End Sub

    Private Sub txtEname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEname.KeyPress
        On Error Resume Next
        ' Enter in the name box looks up the client and moves the cursor to the telephone field.
        If Asc(e.KeyChar) = Windows.Forms.Keys.Return Then
            Call GetClientDataName()
            txtTelNum.Focus()
        End If


    End Sub
#End Region

#Region "Search"

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        On Error Resume Next
        ' A full 11-character number takes priority; otherwise a name longer than three characters
        ' (untrimmed) is searched, and shorter input does nothing.
        If txtTelNum.Text.Trim.Length = 11 Then
            FindtelNumber(txtTelNum.Text.Trim)
        ElseIf txtEname.Text.Length > 3 Then
            Call FindEname(txtEname.Text.Trim)
        End If

    End Sub

#End Region


    Private Sub btnEmon15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon15.Click
        txtEmony.Text = "15"
    End Sub

    Private Sub btnOKPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKPrev.Click
        Dim xType As Int32
        If RBM.Checked Then
            xType = 1
        ElseIf RBV.Checked Then
            xType = 2
        Else
            xType = 3
        End If
        ' Records the confirmed charge from the preview copies. etime is the time of day as text
        ' and edate is a #-delimited MM/dd/yyyy date in the invariant culture. ecode and enum are
        ' fixed at '0' and etype at 1, kcode is the line type, and the values from GetMonyVal and
        ' GetEidToday follow. This handler has no On Error, so an exception here ends it before
        ' the form is reset.
        objDataSHN.DatabaseCommand("Insert Into okconfnums (etel,etime,edate,ecode,ename,enum,emony,etype,kcode,emonyval,kid) Values ('" & _
                          Replace(txtNumPrev.Text.Trim, "'", "''") & "','" & _
                                   TimeOfDay.TimeOfDay.ToString & "',#" & _
                                   Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                   "0" & "','" & _
                                   Replace(lblClientName.Text.Trim, "'", "''") & "','" & _
                                   "0" & "'," & _
                                   Val(txtPrevMony.Text) & "," & _
                                   "1" & "," & _
                                   xType & " , " & GetMonyVal(Val(txtPrevMony.Text)) & " , " & GetEidToday() & " )")

        ' Resets the entry and preview fields so the next number starts fresh, then refreshes the
        ' number list through btnReadNums_Click.
        txtNumber.Text = ""
        txtEmony.Text = ""
        Prev.Visible = False
        ShowSecOK()
        txtNumPrev.Text = ""
        txtPrevMony.Text = ""
        txtNumber.Focus()
        Call btnReadNums_Click(sender, e)
    End Sub

    Private Sub txtTelNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTelNum.TextChanged
        ' At least three characters are needed before the prefix can be checked.
        If txtTelNum.Text.Length < 3 Then
            Exit Sub
        End If
        ' The prefix picks the line: 012 selects RBM, 010 selects RBV and 011 selects RBE; any
        ' other prefix leaves the current selection as it was.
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
    End Sub

    Private Sub txtEmony_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmony.KeyPress
        ' Enter with a positive amount submits just as clicking add does. Enter with a zero or
        ' empty amount falls through, and the digit filter discards it because its code, 13, is
        ' below 48.
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter And Val(txtEmony.Text) > 0 Then
            Call btnAddNumber_Click(sender, e)
            Exit Sub
        End If
        ' Only digits (codes 48 to 57), Backspace and code 46 pass. Keys.Delete equals 46, which
        ' is also the '.' character, so a decimal point gets through as well.
        If Asc(e.KeyChar) <> Windows.Forms.Keys.Back Then
            If Asc(e.KeyChar) <> Windows.Forms.Keys.Delete Then
                If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    Private Sub lstTelNums_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTelNums.SelectedIndexChanged
        ' A cleared selection gives index -1 and is ignored.
        If lstTelNums.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' The chosen number fills both the phone book field and the charge field, and its owner is
        ' looked up.
        txtTelNum.Text = lstTelNums.Items(lstTelNums.SelectedIndex)
        txtNumber.Text = lstTelNums.Items(lstTelNums.SelectedIndex)
        lblClientName.Text = GetClientName(txtNumber.Text)
        ' If the number belongs to a client other than the one in txtEname, all three fields are
        ' cleared and GetClientDataName is called again.
        If lblClientName.Text.Trim <> txtEname.Text.Trim Then
            lblClientName.Text = ""
            txtTelNum.Text = ""
            txtNumber.Text = ""
            Call GetClientDataName()
        End If
    End Sub

    Private Sub ConfNums_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ConfNums.CellContentClick
        ' Clicks in the first four columns put the value of column 8 of that row into lblDelKid.
        If e.ColumnIndex < 4 Then
            lblDelKid.Text = ConfNums.Item(8, e.RowIndex).Value
        End If
    End Sub

    ''' <summary>
    ''' Content double-clicks and cell double-clicks both follow the same rule as a single click.
    ''' </summary>
    Private Sub ConfNums_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ConfNums.CellContentDoubleClick, ConfNums.CellDoubleClick
        If e.ColumnIndex < 4 Then
            lblDelKid.Text = ConfNums.Item(8, e.RowIndex).Value
        End If
    End Sub

    Private Sub btnSmsM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmsM.Click
        Dim DD As String
        Dim CMD1 As String
        ' InputBox returns an empty string on Cancel, which fails the 11-character test and puts a
        ' message at the top of txtInfo.
        DD = InputBox("ادخل رقم المحمول", "نجم المبيعات")
        If DD.Length <> 11 Then
            txtInfo.Text = "لم يتم الاتصال" & vbCrLf & txtInfo.Text
            Exit Sub
        End If
        ' ATD followed by the number and a semicolon is the standard modem dial command for a
        ' voice call; DoEvents lets the form repaint after the write.
        CMD1 = "ATD" & DD & ";"
        SPM.WriteLine(CMD1 & vbCr)
        Application.DoEvents()
    End Sub

    Private Sub btnSmsV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmsV.Click
        Dim CMD1 As String
        Dim Tel1, Message1 As String
        Tel1 = InputBox("ادخل رقم المحمول", "نجم المبيعات")
        If Tel1.Length <> 11 Then
            txtInfo.Text = "لم يتم ارسال اى رسائل" & vbCrLf & txtInfo.Text
            Exit Sub
        End If
        Message1 = "CYVELIA iCHARGE MESSAGE"
        ' Sends a text-mode SMS: AT+CMGF=1 selects text mode, AT+CMGS names the quoted recipient,
        ' and character 26 (Ctrl-Z) ends the message. The half-second pauses give the modem time,
        ' since nothing here reads its replies.
        SPV.WriteLine("AT+CMGF=1" & vbCrLf)
        System.Threading.Thread.Sleep(500)
        SPV.WriteLine("AT+CMGS=" & Chr(34) & Tel1 & Chr(34) & vbCrLf)
        System.Threading.Thread.Sleep(500)
        SPV.WriteLine(Message1 & vbCrLf & Chr(26))
        System.Threading.Thread.Sleep(500)
    End Sub

    Private Sub btnSmsE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmsE.Click
        Dim DD As String
        Dim CMD1 As String
        DD = InputBox("ادخل رقم المحمول", "نجم المبيعات")
        If DD.Length <> 11 Then
            txtInfo.Text = "لم يتم الاتصال" & vbCrLf & txtInfo.Text
            Exit Sub
        End If
        CMD1 = "ATD" & DD & ";"
        ' Same dial sequence as btnSmsM_Click, but on the SPE port.
        SPE.WriteLine(CMD1 & vbCr)
        Application.DoEvents()
    End Sub

    Private Sub btnImpSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpSms.Click
        ' Only one window is kept: if the form's handle already exists, the form is brought to the
        ' front instead of shown again.
        If frmImpSms.IsHandleCreated Then
            frmImpSms.BringToFront()
            Exit Sub
        End If
        frmImpSms.Show()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Once CurrTimeVV reaches 7, the timer stops and frmTornetra opens modally. End then
        ' terminates the whole process when that dialog closes.
        If CurrTimeVV >= 7 Then
            Timer1.Enabled = False
            frmTornetra.ShowDialog()
            End
        Else
            CurrTimeVV = CurrTimeVV + 1
        End If
    End Sub

    ''' <summary>
    ''' Cancels the preview by clearing the entry and preview fields without saving, unlike
    ''' btnOKPrev_Click.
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
        ' The same configuration string goes to SPE here and to SPV and SPM in the next two
        ' handlers; the pause blocks the UI thread for 300 ms.
        SPE.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & vbCr)
        System.Threading.Thread.Sleep(300)
    End Sub

    Private Sub btn3GV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GV.Click
        SPV.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & vbCr)
        System.Threading.Thread.Sleep(300)
    End Sub

    Private Sub btn3GM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GM.Click
        SPM.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & vbCr)
        System.Threading.Thread.Sleep(300)
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' The same single-window rule as btnImpSms_Click, written with the test reversed.
        If Not frmPreview.IsHandleCreated Then
            frmPreview.Show()
        Else
            frmPreview.BringToFront()
        End If
    End Sub
End Class
