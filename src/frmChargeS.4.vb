Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    '-----------------------
    Private Sub ReadSMSSMMobinil()
        ' Any runtime error in the setup and polling code is ignored and execution moves to the
        ' next statement. Inside the per-message loop this is replaced by a jump to BadMsg.
        On Error Resume Next
        Dim msgList(100) As String
        Dim ind As Int32 = 0
        Dim ind2 As Int32 = 0
        Dim ckCount As Int32 = 0
        Dim mindex As Int32 = -1
        Dim bufs, bufs2 As String
        Dim indm, qq As Integer
        Dim msgstring As String
        Dim msgS As String
        Dim bytesNew() As Byte
        Dim NumberSender As Double
        Dim MessageBalance As Double
        Dim MobileNo As String
        ' Holds the storage index of each message read in full. Only these indices are deleted
        ' after the read loop. It is resized below to the reported message count.
        Dim msgIndexList(40) As Integer
        Dim msgDeletedCount As Int32 = 0
        '----------------
        bufs = ""
        OldNumber1 = ""
        OldNumber2 = ""
        Application.DoEvents()
        ' The AT+CMGF=1 command puts the modem in text mode, so each AT+CMGR reply is a quoted
        ' header line followed by the body as text.
        SPM.WriteLine("AT+CMGF=1" & ControlChars.Cr)
        System.Threading.Thread.Sleep(100)
        ' AT+CNMI=1,1 asks the modem to announce new messages with a +CMTI line that carries the
        ' storage and index, instead of pushing the message content.
        SPM.WriteLine("AT+CNMI=1,1,0,0,0" & ControlChars.Cr)
        System.Threading.Thread.Sleep(100)
        ' Selects SIM storage. The reply is of the form "+CPMS: used,total,...", and the used
        ' count tells how many slots the loop below must read.
        SPM.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & ControlChars.Cr)
        '--------------------------------------------------
        indm = 0
        Do
            System.Threading.Thread.Sleep(150)
            bufs = SPM.ReadExisting
            ' A +CMTI notice that names ME storage shows that a message went to phone memory
            ' rather than the SIM. chkReadME records that.
            If bufs.Contains("+CMTI: " & Chr(34) & "ME" & Chr(34) & ",") Then
                chkReadME.Checked = True
            End If
            If bufs.Contains("+CPMS:") Then
                ind = bufs.IndexOf("+CPMS:", 0)
                If ind = -1 Then
                    Exit Sub
                End If
                ' Takes the three characters after "+CPMS:" and trims them. For example, "+CPMS:
                ' 5,30" yields " 5," and then "5", so Val gives 5.
                ind2 = Val(bufs.Substring(ind + 6, 3).Trim(ControlChars.Cr).Trim().Trim(","))
                ' An empty SIM store leaves nothing to read or delete, so the whole routine ends
                ' here.
                If ind2 = 0 Then
                    Exit Sub
                End If
                Exit Do
            End If
            Application.DoEvents()
            indm += 1
        Loop While indm <= 30
        ' The loop leaves with indm = 31 only when no +CPMS reply came in 31 polls of 150 ms each.
        ' The error is prepended to txtInfo so the newest line shows first.
        If indm > 30 Then
            txtInfo.Text = "خطء فى قراءة عدد الرسائل" & ControlChars.CrLf & txtInfo.Text
            Exit Sub
        End If
        ' ReDim gives indices 0 to ind2, which is enough room for one entry per index read.
        ReDim msgIndexList(ind2)
        '----------------------------------------------------
        For i As Int32 = ind2 - 1 To 0 Step -1
            '----------------------------------------------------
            msgIndex = 0
            ' These form-level fields are cleared at the start of each index so that every message
            ' starts with empty header and body values.
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""
            '----------------------------------------------------
            SPM.WriteLine("AT+CMGR=" & i.ToString & ControlChars.Cr)
            ' The buffer accumulates across polls because a long AT+CMGR reply can arrive in
            ' several chunks. The loop waits up to 31 polls of 300 ms.
            bufs = ""
            indm = 0
            Do
                System.Threading.Thread.Sleep(300)
                bufs &= SPM.ReadExisting
                ' A complete reply contains the +CMGR header and ends with a blank line and OK.
                ' Only then is the index queued for deletion, so a message cut off by a timeout
                ' stays on the SIM.
                If bufs.Contains("+CMGR:") AndAlso bufs.Contains(Chr(13) & Chr(10) & Chr(13) & Chr(10) & "OK") Then
                    msgIndexList(msgDeletedCount) = i
                    msgDeletedCount += 1
                    Exit Do
                ElseIf bufs.Contains(Chr(13) & Chr(10) & "OK") Then
                    Continue For
                End If
                Application.DoEvents()
                indm += 1
            Loop While indm <= 30
            ' No complete reply arrived within the poll limit, so this index is skipped and is not
            ' deleted.
            If indm > 30 Then Continue For
            '----------------------------------------------------
            On Error GoTo BadMsg
            ' From here on, a parse error jumps to BadMsg, which abandons only the current
            ' message. The header looks like +CMGR: "stat","sender",,"yy/MM/dd,hh:mm:ss+zz"
            ' followed by CRLF and the body.
            msgstring = bufs
            If bufs.Length > 6 Then
                qq = msgstring.IndexOf("+CMGR:")
                msgstring = msgstring.Substring(qq + 6, msgstring.Length - qq - 6)
                qq = msgstring.IndexOf(",")
                ' The first comma-separated field is the status, with its quotes trimmed.
                msgStat = msgstring.Substring(0, qq).Trim(Chr(34)).Trim
                msgstring = msgstring.Substring(qq + 1, msgstring.Length - qq - 1)
                qq = msgstring.IndexOf(",")
                msgSentNum = msgstring.Substring(0, qq).Trim(Chr(34)).Trim
                msgstring = msgstring.Substring(qq + 1, msgstring.Length - qq - 1)
                qq = msgstring.IndexOf(",")
                ' Skips the third header field, which the fixed layout shows as empty between two
                ' commas.
                msgstring = msgstring.Substring(qq + 1, msgstring.Length - qq - 1)
                qq = msgstring.IndexOf(",")
                ' The timestamp contains its own comma, so the date is the part before that comma.
                ' The time runs up to the CRLF that ends the header.
                msgSentD = msgstring.Substring(0, qq).Trim(Chr(34)).Trim
                msgstring = msgstring.Substring(qq + 1, msgstring.Length - qq - 1)
                qq = msgstring.IndexOf(Chr(13) & Chr(10))
                msgSentT = msgstring.Substring(0, qq).Trim(Chr(34)).Trim
                ' Cutting at qq + 1 leaves the LF of the CRLF at the start of the body. The Trim
                ' calls on the next lines remove it.
                msgstring = msgstring.Substring(qq + 1, msgstring.Length - qq - 1)
                qq = msgstring.IndexOf(Chr(13) & Chr(10) & Chr(13) & Chr(10) & "OK")
                msgSrng = msgstring.Substring(0, qq).Trim(Chr(34)).Trim(vbCr).Trim()
                ' Only the first line of a multi-line body is kept for the text matching below.
                qq = msgSrng.IndexOf(Chr(13) & Chr(10))
                If qq >= 0 Then
                    msgSrng = msgSrng.Substring(0, qq).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim(Chr(13)).Trim
                End If
                '----------------------------------------------------
                If msgSrng.Contains("Your request cannot be processed at this time") Then
                    ' Operator error replies are prepended to txtInfo and counted in lblSmsCE.
                    ' They are recorded with placeholder number "000000" and a zero amount.
                    txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                ElseIf msgSrng.Contains("2071:Invalid") Then
                    txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                ElseIf msgSrng.Contains("210:Transaction number") Then
                    qq = msgSrng.IndexOf("L.E to ")
                    ' If "L.E to " is missing, qq is -1, so this substring starts at offset 6 and
                    ' its result is overwritten on the next line from the "To recharge " form.
                    MobileNo = msgSrng.Substring(qq + 7, 11).Trim
                    If qq < 0 Then MobileNo = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                    qq = msgSrng.IndexOf("to recharge")
                    ' The amount is read from the six characters after "to recharge", with "L.E "
                    ' as the fallback marker. GetNumberFromString extracts the number from that
                    ' slice.
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 11, 6).Trim(Chr(34)))
                    If qq < 0 Then NumberSender = GetNumberFromString(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 6).Trim(Chr(34)))
                    MessageBalance = 0
                    If msgSrng.Contains("Your new balance is") Then
                        qq = msgSrng.IndexOf("balance is")
                        MessageBalance = GetNumberFromString(msgSrng.Substring(qq + 11, msgSrng.Length - 11 - qq).Trim(Chr(34)))
                        ' The balance label only moves down, or is set when it is empty or
                        ' non-positive. As a result it shows the lowest balance met during the
                        ' pass.
                        If MessageBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = MessageBalance
                        End If
                    End If
                    ' A recharge is recorded only when at least 11 characters were captured as the
                    ' mobile number.
                    If MobileNo.Length >= 11 Then
                        AddSmsRep(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                    End If
                ElseIf msgSrng.Contains("Recharging of EGP") Then
                    ' The search for "To" ignores case, so it finds the first "to" anywhere in the
                    ' body. The 12 characters after it are taken as the number.
                    qq = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                    MobileNo = msgSrng.Substring(qq + 2, 12).Trim
                    qq = msgSrng.IndexOf("of EGP")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 6, 6).Trim(Chr(34)))
                    MessageBalance = 0
                    If msgSrng.Contains("Your new balance is") Then
                        qq = msgSrng.IndexOf("balance is EGP")
                        MessageBalance = GetNumberFromString(msgSrng.Substring(qq + 14, msgSrng.Length - 14 - qq).Trim(Chr(34)))
                        If MessageBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = MessageBalance
                        End If
                    End If
                    If MobileNo.Length >= 11 Then
                        AddSmsRep(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                    End If
                ElseIf msgSrng.Contains("8115:Transfer of product") Then
                    qq = msgSrng.IndexOf("done by")
                    MobileNo = msgSrng.Substring(qq + 7, 12).Trim
                    qq = msgSrng.IndexOf("eTopUp:")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 7, 7).Trim(Chr(34)))
                    MessageBalance = 0
                    If msgSrng.Contains("Your new balance ") Then
                        qq = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        MessageBalance = GetNumberFromString(msgSrng.Substring(qq + 29, msgSrng.Length - 29 - qq).Trim(Chr(34)))
                        ' Unlike the recharge branches, transfer confirmations overwrite the
                        ' balance label without comparing it to the current value.
                        lblBalanceM.Text = MessageBalance
                    End If
                    ' Incoming transfers go through AddImpSms rather than AddSmsRep.
                    AddImpSms(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                ElseIf msgSrng.Contains("Recharging of product(s)") Then
                    qq = msgSrng.IndexOf("from ")
                    MobileNo = msgSrng.Substring(qq + 5, 12).Trim
                    qq = msgSrng.IndexOf("eTopUp:")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 7, 7).Trim(Chr(34)))
                    MessageBalance = 0
                    If msgSrng.Contains("Your new balance ") Then
                        qq = msgSrng.IndexOf("is EGP eTopUp:")
                        MessageBalance = GetNumberFromString(msgSrng.Substring(qq + 14, msgSrng.Length - 14 - qq).Trim(Chr(34)))
                        lblBalanceM.Text = MessageBalance
                    End If
                    AddImpSms(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                ElseIf msgSrng.Contains("Transfer request of product(s)") Then
                    ' Outgoing transfer requests carry no counterpart number, so "0000" is stored.
                    ' They are recorded with 11 in the argument where the other branches pass 1.
                    MobileNo = "0000"
                    qq = msgSrng.IndexOf("eTopUp:")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 7, 7).Trim(Chr(34)))
                    MessageBalance = 0
                    If msgSrng.Contains("Your new balance ") Then
                        qq = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        MessageBalance = GetNumberFromString(msgSrng.Substring(qq + 29, msgSrng.Length - 29 - qq).Trim(Chr(34)))
                        lblBalanceM.Text = MessageBalance
                    End If
                    AddSmsRep(MobileNo, msgSentT, msgSrng, NumberSender, 11, msgSentD)
                ElseIf msgSrng.Contains("Your balance for the product") Then
                    qq = msgSrng.IndexOf("eTopUp:")
                    ' A balance-enquiry reply only updates the label, using the same
                    ' lower-or-unset rule. No record is added.
                    MessageBalance = Val(GetNumberFromString(msgSrng.Substring(qq + 7, msgSrng.Length - 7 - qq).Trim(Chr(34))))
                    If MessageBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = MessageBalance
                    End If
                End If

                ' When chkMsgCode accepts the body, it is turned into bytes and decoded as
                ' big-endian UTF-16. This lets the Arabic-text checks below match encoded
                ' messages. The checks run even if an English branch above already handled the
                ' body.
                If publicdic.chkMsgCode(msgSrng) Then
                    bytesNew = publicdic.StrToByteArray(msgSrng)
                    msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(bytesNew)
                End If
                '   ----------------------
                If msgSrng.Contains("لشحن") Then
                    qq = msgSrng.IndexOf("للرقم")
                    ' The number starts six characters past the marker: its five letters plus a
                    ' following space. It is 11 characters long.
                    MobileNo = msgSrng.Substring(qq + 6, 11).Trim
                    qq = msgSrng.IndexOf("لشحن")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 4, 7).Trim(Chr(34)))
                    If MobileNo.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then
                        AddSmsRep(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                        ' Continue For skips the remaining checks and the DoEvents at BadMsg for
                        ' this message.
                        Continue For
                    End If
                ElseIf msgSrng.Contains("تم شحن") Then
                    qq = msgSrng.IndexOf("للرقم ")
                    MobileNo = msgSrng.Substring(qq + 6, 11).Trim
                    qq = msgSrng.IndexOf("شحن")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 3, 7).Trim(Chr(34)))
                    '--------- Balance
                    qq = msgSrng.IndexOf("رصيدك الجديد")
                    ' The length Length - 13 - qq stops one character short of the end of the
                    ' body, so the last character is not passed to GetNumberFromString.
                    MessageBalance = GetNumberFromString(msgSrng.Substring(qq + 12, msgSrng.Length - 13 - qq).Trim(Chr(34)))
                    If MessageBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = MessageBalance
                    End If
                    '-----------------
                    If MobileNo.Length >= 11 Then
                        If msgSrng.Contains("للرقم ") Then AddSmsRep(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                        Continue For
                    End If
                ElseIf msgSrng.Contains("تم استقبال مبيعات بمبل") Then
                    qq = msgSrng.IndexOf("رقم ")
                    MobileNo = msgSrng.Substring(qq + 4, 12).Trim
                    qq = msgSrng.IndexOf("eTopUp:")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 7, 7).Trim(Chr(34)))
                    AddImpSms(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                ElseIf msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then
                    qq = msgSrng.IndexOf("لرقم ")
                    MobileNo = msgSrng.Substring(qq + 5, 12).Trim
                    qq = msgSrng.IndexOf("eTopUp:")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 7, 8).Trim(Chr(34)))
                    AddSmsRep(MobileNo, msgSentT, msgSrng, NumberSender, 1, msgSentD)
                ElseIf msgSrng.Contains("تحويل غير سليمة") Then
                    txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    ' Arabic error replies are recorded with 0 in the argument where the English
                    ' error replies pass 1.
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                ElseIf msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then
                    txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                ElseIf msgSrng.Contains("رصيدك الجديد هو") Then
                    qq = msgSrng.IndexOf("الجديد هو ")
                    MessageBalance = GetNumberFromString(msgSrng.Substring(qq + 10, 8).Trim(Chr(34)))
                    If MessageBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = MessageBalance
                    End If
                ElseIf msgSrng.Contains("رصيدك الجديد") Then
                    '--------- Balance
                    qq = msgSrng.IndexOf("eTopUp:")
                    MessageBalance = Val(GetNumberFromString(msgSrng.Substring(qq + 7, msgSrng.Length - 8 - qq).Trim(Chr(34))))
                    If MessageBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = MessageBalance
                    End If
                    '-----------------
                ElseIf msgSrng.Contains("رصيدك للمنتج") Then
                    '--------- Balance
                    qq = msgSrng.IndexOf("eTopUp:")
                    MessageBalance = Val(GetNumberFromString(msgSrng.Substring(qq + 7, msgSrng.Length - 7 - qq).Trim(Chr(34))))
                    If MessageBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = MessageBalance
                    End If
                    '-----------------
                ElseIf msgSrng.Contains("طلب تحويل للمنتج") Then
                    '------------------------------
                    qq = msgSrng.IndexOf("eTopUp:")
                    NumberSender = GetNumberFromString(msgSrng.Substring(qq + 7, 8).Trim(Chr(34)))
                    '----------------------------------
                    AddSmsRep("000000", msgSentT, msgSrng, NumberSender, 1, msgSentD)
                End If
            End If
' This label is reached both after a normal parse and after a parse error, so the steps that
' follow run for every message that gets here.
BadMsg:
            ' This clears the active error state so the On Error GoTo BadMsg set for the next
            ' message can catch a new error. Without it, a second error while the handler is
            ' active would not be handled here.
            On Error GoTo -1
            Application.DoEvents()
        Next i
        ' Errors are ignored again for the deletion and recount steps.
        On Error Resume Next
        '-----------------------------
        For i As Integer = 0 To msgDeletedCount - 1
            ' Only indices whose reply arrived in full are deleted. The 250 ms pause gives the
            ' modem time between AT+CMGD commands, whose replies are not read.
            SPM.WriteLine("AT+CMGD=" & msgIndexList(i).ToString & ControlChars.Cr)
            System.Threading.Thread.Sleep(250)
            Application.DoEvents()
        Next i
        '-----------------------------
        SPM.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & ControlChars.Cr)
        ' The message count is queried again after deletion. This polling loop makes at most 21
        ' tries of 150 ms, and a timeout ends the routine without any message.
        indm = 0
        Do
            System.Threading.Thread.Sleep(150)
            bufs = SPM.ReadExisting
            If bufs.Contains("+CPMS:") Then
                ind = bufs.IndexOf("+CPMS:", 0)
                If ind = -1 Then
                    Exit Sub
                End If
                ind2 = Val(bufs.Substring(ind + 6, 3).Trim(ControlChars.Cr).Trim().Trim(","))
                If ind2 = 0 Then
                    ' A zero count after deletion means every message was handled, so the routine
                    ' ends without a second pass.
                    Exit Sub
                End If
                ' Messages remain on the SIM, either because they arrived during the pass or
                ' because their read did not complete. ReadSMSSM30Mobinil is called to handle
                ' them.
                ReadSMSSM30Mobinil()
                Exit Do
            End If
            Application.DoEvents()
            indm += 1
        Loop While indm <= 20
    End Sub

End Class
