' Moves rows from the wanted grid to the confirmed grid after checking the amount, charges
' confirmed rows one at a time, and lets failed rows be sent back. Most actions call a shared
' helper and then reload the grids with GetWantedNumbers and GetConfirmedNumbers, so the screen
' matches the stored data. Balance queries talk to GSM modems on the serial ports SPV and SPE with
' AT commands and USSD, then poll and decode the replies into the balance labels. Shared state
' (CancelCharge, ReadSmsCount, CurrTimeVV) links the charge loop, the cancel button, SMS reading
' and the timer.
Imports System.Windows.Forms.Form
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Text

Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the clicked row into the detail labels. Only clicks in the first four columns count.
    ''' The key in column 8 goes to lblKID, which the confirm and delete buttons later read. Columns
    ''' 3 and 9 go to the shared EtempV1 and EtempV3 instead of labels.
    ''' </summary>
    Private Sub WantedNums_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles WantedNums.CellContentClick
        If e.ColumnIndex < 4 Then
            lblNum.Text = WantedNums(0, e.RowIndex).Value
            lblCMony.Text = WantedNums(1, e.RowIndex).Value
            lblCtime.Text = WantedNums(5, e.RowIndex).Value
            lblCDate.Text = WantedNums(6, e.RowIndex).Value
            lblCBnum.Text = WantedNums(7, e.RowIndex).Value
            lblCClient.Text = WantedNums(2, e.RowIndex).Value
            lblKID.Text = WantedNums(8, e.RowIndex).Value
            EtempV1 = WantedNums(3, e.RowIndex).Value
            EtempV3 = WantedNums(9, e.RowIndex).Value

            ' Column 4 holds the row's type text. A match on this label selects RB2 and tints the
            ' number, so the retail-limit checks in btnConfNum_Click apply.
            If WantedNums(4, e.RowIndex).Value = "قطاعى" Then
                RB2.Checked = True
                lblNum.BackColor = Color.PapayaWhip
            Else
                RB1.Checked = True
                lblNum.BackColor = Color.White
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each limit prompt runs only for RB2 rows. The tests are cumulative, not exclusive. For
    ''' example, with DefTypeMony 150 and an amount of 250 the user answers three Yes/No prompts
    ''' (over 150, over 100, over 200). At 350 the user must also retype the amount exactly.
    ''' </summary>
    Private Sub btnConfNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfNum.Click
        Dim temp As Integer
        If Val(lblCMony.Text) > DefTypeMony And RB2.Checked Then
            ' Style 36 is vbYesNo (4) plus vbQuestion (32). A return of 7 is vbNo, which cancels
            ' the confirmation before anything is saved.
            temp = MsgBox("المبلغ المراد شحنة اكبر من الحد المسموح به للقطاعى وهو " & vbCrLf & DefTypeMony & vbCrLf & "هل تريد شحنة بالفعل", 36, "نجم المبيعات")
            If temp = 7 Then Exit Sub 'this if ADDED to check the max down-liner charge
        End If
        If Val(lblCMony.Text) > 100 And RB2.Checked Then
            temp = MsgBox("المبلغ المراد شحنة اكبر من مائة جنية هل تريد شحنة قطاعى بالفعل", 36, "نجم المبيعات")
            If temp = 7 Then Exit Sub
        End If
        If Val(lblCMony.Text) > 200 And RB2.Checked Then
            temp = MsgBox("المبلغ المراد شحنة اكبر من مائتين جنية هل تريد شحنة قطاعى بالفعل", 36, "نجم المبيعات")
            If temp = 7 Then Exit Sub
        End If
        If Val(lblCMony.Text) > 300 And RB2.Checked Then
            ' Val of an empty or non-numeric entry gives 0, which never matches a positive amount,
            ' so cancelling the InputBox aborts.
            temp = Val(InputBox(" المبلغ المراد شحنة قطاعى كبير للغاية من فضلك قم بادخالة من جديد", "نجم المبيعات"))
            If Not temp = Val(lblCMony.Text) Then
                MsgBox("المبلغ غير صحيح", 0, "نجم المبيعات")
                Exit Sub
            End If
        End If
        ' The row is confirmed by its key from column 8. Both grids are then reloaded, so the row
        ' shows up in the confirmed list.
        confirmedNum(Val(lblKID.Text), 0)
        ClearAllBoxs()
        GetWantedNumbers()
        GetConfirmedNumbers()

    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' Val of an empty lblKID is 0, so nothing is deleted until a row has been clicked.
        If Val(lblKID.Text) > 0 Then
            DelNum(Val(lblKID.Text))
            ClearAllBoxs()
            GetWantedNumbers()
            GetConfirmedNumbers()
        Else
            MsgBox("حدد حركة للحذف من فضلك", vbCritical, "نجم المبيعات")
        End If

    End Sub

    ''' <summary>
    ''' Works on the row picked by double-clicking ConfNums. It differs from btnDelConfAll_Click
    ''' only in the flag passed to DelconfirmedNum. The label is cleared afterwards so a second
    ''' click does nothing.
    ''' </summary>
    Private Sub btnDelConf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelConf.Click
        If Val(lblDelKid.Text) > 0 Then
            DelconfirmedNum(Val(lblDelKid.Text), 1)
            ClearAllBoxs()
            GetWantedNumbers()
            GetConfirmedNumbers()
            lblDelKid.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Wired to both double-click events. A content double-click can raise both, and writing the
    ''' same key twice is harmless.
    ''' </summary>
    Private Sub ConfNums_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ConfNums.CellContentDoubleClick, ConfNums.CellDoubleClick
        If e.ColumnIndex < 4 Then
            lblDelKid.Text = ConfNums(8, e.RowIndex).Value
        End If
    End Sub

    ''' <summary>
    ''' Applies the same Yes/No limit prompts as btnConfNum_Click to every retail row, but has no
    ''' retype step. Answering No on a row exits at once. Rows earlier in the loop stay confirmed,
    ''' and the grids are not reloaded.
    ''' </summary>
    Private Sub btnConfirmAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirmAll.Click
        Dim i, temp1 As Integer

        For i = 0 To WantedNums.RowCount - 1
            If Val(WantedNums(1, i).Value) > DefTypeMony And WantedNums(4, i).Value = "قطاعى" Then
                temp1 = MsgBox("المبلغ المراد شحنة اكبر من الحد المسموح به للقطاعى وهو " & vbCrLf & DefTypeMony & vbCrLf & "هل تريد شحنة بالفعل", 36, "نجم المبيعات")
                If temp1 = 7 Then Exit Sub 'this if ADDED to check the max down-liner charge
            End If

            If Val(WantedNums(1, i).Value) > 100 And WantedNums(4, i).Value = "قطاعى" Then
                temp1 = MsgBox("المبلغ المراد شحنة اكبر من مائة جنية هل تريد شحنة قطاعى بالفعل", 36, "نجم المبيعات")
                If temp1 = 7 Then Exit Sub
            End If

            If Val(WantedNums(1, i).Value) > 200 And WantedNums(4, i).Value = "قطاعى" Then
                temp1 = MsgBox("المبلغ المراد شحنة اكبر من مائتين جنية هل تريد شحنة قطاعى بالفعل", 36, "نجم المبيعات")
                If temp1 = 7 Then Exit Sub
            End If

            confirmedNum(Val(WantedNums(8, i).Value), 1)
            lblCSNum.Text = ""
            lblCSMony.Text = ""
        Next i
        ClearAllBoxs()
        GetWantedNumbers()
        GetConfirmedNumbers()

    End Sub


    Private Sub btnOKCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKCharge.Click
        ' A balance of 0 (including "#", which Val reads as 0) triggers a fresh read. If it is
        ' still 0, that operator's checkbox is cleared so its rows are not charged.
        If Val(lblBalanceV.Text) = 0 And chkV.Checked Then ' code this check every time charge vodafon ...
            btnCkBalance_Click(sender, e)
            If Val(lblBalanceV.Text) = 0 Then
                MsgBox("رصيد فودافون صفر حاول قراءة الرصيد", vbCritical, "نجم المبيعات")
                chkV.Checked = False
            End If
        End If

        If Val(lblBalanceE.Text) = 0 And chkE.Checked Then ' code this check every time charge etisalat ...
            btnValueE_Click(sender, e)
            If Val(lblBalanceE.Text) = 0 Then
                MsgBox("رصيد اتصالات صفر حاول قراءة الرصيد", vbCritical, "نجم المبيعات")
                chkE.Checked = False
            End If
        End If

        'Call the Select Events For Each Operatore........
        CancelCharge = 0
        ' The buttons are disabled so the grids cannot be changed or a second batch started while
        ' the loop runs. They are re-enabled at the end.
        btnOKCharge.Enabled = False
        btnConfNum.Enabled = False
        btnConfirmAll.Enabled = False

        Dim i As Integer
        ' Charges rows in grid order, passing the value in column 0. DoEvents lets a click on
        ' btnCancelCharge run between rows and set CancelCharge to -1, which ends the loop after
        ' the current row.
        For i = 0 To ConfNums.RowCount - 1
            chargethisRow(ConfNums(0, i).Value)
            Application.DoEvents()
            If CancelCharge = -1 Then Exit For
        Next i

        GetWantedNumbers()
        GetConfirmedNumbers()
        GetFaultNumbers()

        Application.DoEvents()

        ' Every 8th batch also reads the modem SMS inboxes. The counter returns to 0 when that
        ' happens.
        ReadSmsCount += 1

        If ReadSmsCount >= 8 Then
            ReadSmsCount = 0
            btnReadSMSs_Click(sender, e)

        End If

        btnOKCharge.Enabled = True
        btnConfNum.Enabled = True
        btnConfirmAll.Enabled = True


    End Sub

    Private Sub btnCancelCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelCharge.Click
        CancelCharge = -1
    End Sub

    Private Sub btnEXcharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXcharge.Click
        ' Reuses the form's default instance. If it already has a window it is brought forward;
        ' otherwise it is opened.
        If frmAddChargeIN.IsHandleCreated Then
            frmAddChargeIN.BringToFront()
        Else
            frmAddChargeIN.Show()
        End If
    End Sub

    Private Sub btnClearSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSms.Click
        ' Each modem's logo label acts as its "port active" flag. Only ports whose logo is visible
        ' are cleared.
        If lblmLogo.Visible Then
            cLEARaLLSMS(SPM)
        End If
        If lblvLogo.Visible Then
            cLEARaLLSMS(SPV)
        End If
        If lbleLogo.Visible Then
            cLEARaLLSMS(SPE)
        End If
    End Sub

    Private Sub btnReadSMSs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadSMSs.Click
        lblCSNum.Text = ""
        lblCSMony.Text = ""
        lblInfoRet.Text = ""
        lblSmsC.Text = ""
        lblSmsCE.Text = ""

        ' Caps the shared counter that btnOKCharge_Click also advances.
        If ReadSmsCount >= 10 Then
            ReadSmsCount = 0
        End If

        If lblmLogo.Visible Then
            ReadSMSMobinil()

        End If
        If lblvLogo.Visible Then
            ReadSMSVoda()

        End If
        If lbleLogo.Visible Then
            ReadSMSE()

        End If
    End Sub

    Private Sub btnCkBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCkBalance.Click

        ' Puts the modem into SMS text mode, sets new-message indication and selects SIM storage.
        ' The short sleeps give each command time to be answered.
        btnCkBalance.Enabled = False
        lblBalanceV.Text = ""
        SPV.WriteLine("AT+CMGF=1" & vbCr)
        Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CPMS=" & ControlChars.Quote & "SM" & ControlChars.Quote & vbCr)
        Threading.Thread.Sleep(150)

        Dim a As String
        ' Reads and discards the replies to the setup commands, so the balance parser only sees
        ' USSD output.
        a = SPV.ReadExisting()
        Application.DoEvents()

        txtInfo.Text = "جارى الاستعلام عن الرصيد" & vbCrLf & txtInfo.Text
        Application.DoEvents()

        SPV.WriteLine("AT+CUSD=1,""*666*6*" & ChargePassV & "#"",15" & vbCr)
        Threading.Thread.Sleep(500)

        Dim ret, retuncode As String
        Dim pos, balV As Integer

        a = ""
        ' Polls up to 16 times, 500 ms apart (about 8 seconds). Text is appended each time because
        ' the USSD reply can arrive in pieces.
        For balV = 0 To 15
            Threading.Thread.Sleep(500)
            a &= SPV.ReadExisting()
            If a.Contains("+CUSD: 0,") Then
                pos = a.IndexOf("+CUSD: 0,")
                ' "+CUSD: 0," is 9 characters, so skipping 10 also drops the next character,
                ' usually the opening quote. The text before the first comma is the hex-encoded
                ' message. If no comma has arrived yet, the loop waits for more data.
                Dim reply As String = a.Substring(pos + 10, a.Length - pos - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim
                pos = reply.IndexOf(",")
                If pos < 0 Then Continue For
                ret = reply.Substring(0, pos).Trim.Trim(ControlChars.Quote).Trim(",").Trim(ControlChars.Quote)

                Dim rr5 As Double
                Dim bytess() As Byte = StrToByteArray(ret.Trim(ControlChars.Quote).Trim(",").Trim(ControlChars.Quote)) 'this valu must be hexdecimal characters
                ' The hex text becomes bytes and is decoded as big-endian UTF-16 before it is
                ' searched for known phrases.
                retuncode = System.Text.Encoding.BigEndianUnicode.GetString(bytess)

                If retuncode.Contains("لا يمكن اتمام طلبكم") Then
                    txtInfo.Text = "الشحن على الطاير متوقف الان" & vbCrLf & txtInfo.Text
                    Exit For
                End If

                If retuncode.Contains("eTopUP:") Then
                    pos = retuncode.IndexOf("eTopUP:")
                    ' "eTopUP:" is 7 characters long. Val reads the leading number that follows,
                    ' so text after the figure is ignored.
                    rr5 = Val(retuncode.Substring(pos + 7, retuncode.Length - pos - 7).Trim(ControlChars.Quote))
                    lblBalanceV.Text = rr5
                    Application.DoEvents()
                    btnCkBalance.Enabled = True
                    ' On success the handler returns here, leaving the label set and the button
                    ' enabled.
                    Exit Sub
                End If

                If retuncode.Contains("صيدك للشحن عالطائر هو") Then
                    pos = retuncode.IndexOf("عالطائر هو")
                    ' The search phrase is 10 characters long. Skipping 11 also steps over the
                    ' space before the amount.
                    rr5 = Val(retuncode.Substring(pos + 11, retuncode.Length - pos - 11).Trim(ControlChars.Quote))
                    lblBalanceV.Text = rr5
                    Application.DoEvents()
                    btnCkBalance.Enabled = True
                    Exit Sub
                End If

            End If

            ' Status 2 ends the session. A system-configuration command is sent to the modem and
            ' the user is asked to retry.
            If a.Contains("+CUSD: 2") Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
                SPV.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & vbCr)
                Threading.Thread.Sleep(300)
                txtInfo.Text = "اعد المحاولة مرة اخرى " & vbCrLf & txtInfo.Text
                Exit For
            End If
            Application.DoEvents()
        Next

        ' "#" marks a failed read. Val("#") is 0, so btnOKCharge_Click treats it as a zero
        ' balance.
        If lblBalanceV.Text = "" Then lblBalanceV.Text = "#"
        Application.DoEvents()
        btnCkBalance.Enabled = True

    End Sub

    ''' <summary>
    ''' Mirrors btnCkBalance_Click on SPE. Differences: the USSD string goes through Encode7Bit
    ''' first, polling runs up to 41 times (about 20 seconds), and success leaves the loop instead
    ''' of returning.
    ''' </summary>
    Private Sub btnValueE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValueE.Click
        btnValueE.Enabled = False
        lblBalanceE.Text = ""

        SPE.WriteLine("AT+CMGF=1" & vbCr)
        Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=" & ControlChars.Quote & "SM" & ControlChars.Quote & vbCr)
        Threading.Thread.Sleep(150)

        Dim a, serverret, smsctext, Toserver, encodestring, temp, UssdString, eCmdYes As String
        serverret = SPE.ReadExisting()
        Application.DoEvents()

        txtInfo.Text = "جارى الاستعلام عن الرصيد" & vbCrLf & txtInfo.Text
        Application.DoEvents()
        UssdString = "*344*2*" & ChargePassE & "#"
        encodestring = Encode7Bit(UssdString)
        eCmdYes = "AT+CUSD=1,""" & encodestring & """,15"
        SPE.WriteLine(eCmdYes & vbCr)

        Threading.Thread.Sleep(500)
        Application.DoEvents()

        Dim ret, retuncode As String
        Dim pos, balE As Integer

        serverret = ""
        For balE = 0 To 40
            Threading.Thread.Sleep(500)
            serverret &= SPE.ReadExisting()
            If serverret.Contains("+CUSD: 0,") Then
                pos = serverret.IndexOf("+CUSD: 0,")
                Dim reply As String = serverret.Substring(pos + 10, serverret.Length - pos - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim
                pos = reply.IndexOf(",")
                If pos < 0 Then Continue For
                ret = reply.Substring(0, pos).Trim.Trim(ControlChars.Quote).Trim(",").Trim(ControlChars.Quote)

                ' One fixed raw reply is matched in its undecoded hex form. On a match the message
                ' shown is posted and polling stops.
                If ret.Contains("D5E99438D4819C6F90BC0C67E74166F9BB0D2A4E9B4517") Then
                    txtInfo.Text = "USSDC: No reply from ESME" & vbCrLf & txtInfo.Text
                    lblInfoRet.Text = "USSDC: No reply from ESME"
                    Exit For
                End If

                Dim rr5 As Double
                Dim bytess() As Byte = StrToByteArray(ret.Trim(ControlChars.Quote).Trim(",").Trim(ControlChars.Quote)) 'this valu must be hexdecimal characters
                retuncode = System.Text.Encoding.BigEndianUnicode.GetString(bytess)

                If retuncode.Contains("لا يمكن ") Then
                    txtInfo.Text = "الشحن على الهواء متوقف الان" & vbCrLf & txtInfo.Text
                    Exit For
                End If

                If retuncode.Contains("رصيدك المتبقي") Then
                    pos = retuncode.IndexOf("المتبقي")
                    ' The search word "المتبقي" is 7 characters long. Skipping 8 also passes the
                    ' separator after it before Val reads the amount.
                    rr5 = Val(retuncode.Substring(pos + 8, retuncode.Length - pos - 8).Trim(ControlChars.Quote))
                    lblBalanceE.Text = rr5
                    Application.DoEvents()
                    Exit For
                End If

            End If

            If serverret.Contains("+CUSD: 2") Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
                SPE.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & vbCr)
                Threading.Thread.Sleep(300)
                txtInfo.Text = "اعد المحاولة مرة اخرى " & vbCrLf & txtInfo.Text
                Exit For
            End If
            Application.DoEvents()
        Next

        If lblBalanceE.Text = "" Then lblBalanceE.Text = "#"
        Application.DoEvents()

        btnValueE.Enabled = True
    End Sub


    Private Sub ErrorNums_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ErrorNums.CellContentClick

    End Sub

    ''' <summary>
    ''' Double-clicking an error row stores its key from column 8 for the return buttons.
    ''' </summary>
    Private Sub ErrorNums_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ErrorNums.CellContentDoubleClick, ErrorNums.CellDoubleClick
        If e.ColumnIndex < 4 Then
            lblRet01.Text = ErrorNums(8, e.RowIndex).Value
        End If
    End Sub

    ''' <summary>
    ''' Sends the chosen error row back with flag 1 and reloads through btnReadNums_Click. Unlike
    ''' btnDelAll_Click, it keeps lblRet01 filled.
    ''' </summary>
    Private Sub btnRet01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRet01.Click
        If lblRet01.Text.Length <= 0 Then
            Exit Sub
        End If

        ReturnToConfirmed(lblRet01.Text, 1)
        btnReadNums_Click(sender, e)

    End Sub

    Private Sub btnEXcharge2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXcharge2.Click
        If frmAddchargeInTotal.IsHandleCreated Then
            frmAddchargeInTotal.BringToFront()
        Else
            frmAddchargeInTotal.Show()
        End If

    End Sub

    Private Sub btnRepSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepSms.Click
        If frmAnalyser.IsHandleCreated Then
            frmAnalyser.BringToFront()
        Else
            frmAnalyser.Show()
        End If
    End Sub

    Private Sub btnRepChargs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepChargs.Click
        If frmAnalyser2.IsHandleCreated Then
            frmAnalyser2.BringToFront()
        Else
            frmAnalyser2.Show()
        End If
    End Sub

    Private Sub btnDelConfAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelConfAll.Click
        If Val(lblDelKid.Text) > 0 Then
            DelconfirmedNum(Val(lblDelKid.Text), 0)
            ClearAllBoxs()
            GetWantedNumbers()
            GetConfirmedNumbers()
            lblDelKid.Text = ""
        End If
    End Sub

    Private Sub btnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAll.Click
        If lblRet01.Text.Length <= 0 Then
            Exit Sub
        End If

        ' Same as btnRet01_Click but passes flag 0, then clears the selection.
        ReturnToConfirmed(lblRet01.Text, 0)
        btnReadNums_Click(sender, e)
        lblRet01.Text = ""
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' After more than 5 ticks the timer is stopped, so it cannot fire again while frmTornetra is
        ' open modally. End then closes the whole program once the dialog returns.
        If (CurrTimeVV >= 5) Then
            Timer1.Enabled = False
            frmTornetra.ShowDialog()
            End
        Else
            CurrTimeVV += 1
        End If
    End Sub

    ''' <summary>
    ''' Removes every wanted row, not just the selected one, then reloads both grids.
    ''' </summary>
    Private Sub btnDellWanted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDellWanted.Click
        DelNumAllWanted()
        ClearAllBoxs()
        GetWantedNumbers()
        GetConfirmedNumbers()
    End Sub

    Private Sub btn3GE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GE.Click
        ' Sends the same fixed system-configuration command to one modem. Each of the three 3G
        ' buttons targets its own port.
        SPE.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & vbCr)
        Threading.Thread.Sleep(300)
    End Sub

    Private Sub btn3GV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GV.Click
        SPV.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & vbCr)
        Threading.Thread.Sleep(300)
    End Sub

    Private Sub btn3GM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3GM.Click
        SPM.WriteLine("AT^SYSCFG=14,0,3FFFFFFF,1,2" & vbCr)
        Threading.Thread.Sleep(300)
    End Sub


End Class
