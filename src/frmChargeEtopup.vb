Imports System.IO.Ports
Imports System.Text
Imports System.Threading


Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads and clears the SIM message store over the serial port SPM. It queries the message
    ''' count, reads each message with AT+CMGR from the highest index down and sorts the body by the
    ''' phrases it contains. It then updates lblBalanceM, records the transaction through AddSmsRep
    ''' or AddImpSms, deletes the messages it read completely, and passes control to
    ''' ReadSMSSM30Mobinil if the store still reports messages.
    ''' </summary>
    Private Sub ReadSMSSMMobinil()
        ' Any exception from the port or a Substring is skipped rather than ending the method,
        ' until parsing of each message switches to jumping to BadMsg.
        On Error Resume Next
        Dim Daysi(100) As String
        Dim Posi As Integer = 0
        Dim DPosi As Integer = 0
        Dim mesgI As Integer = 0
        Dim nI As Integer = -1
        Dim i As Integer
        Dim smsIn As String = ""
        Dim cI As Integer
        Dim ttr As String
        Dim j As Integer
        Dim NumE As String
        Dim kI As Integer
        Dim nexTxt As String
        Dim nrecSac As Double
        Dim srngT As Double
        Dim mesgNum As String
        Dim sLTUI As String
        Dim b() As Byte
        ' Holds the indexes of messages whose reply arrived complete, so they are deleted only
        ' after the whole read pass; it is re-dimensioned to the message count once that count is
        ' known.
        Dim intDelList(40) As Integer
        Dim intCounter As Integer = 0
        smsIn = ""
        OldNumber1 = ""
        OldNumber2 = ""
        Application.DoEvents()
        ' AT+CMGF=1 selects text mode, so AT+CMGR replies are a quoted header line followed by the
        ' body rather than PDU data, and the parser below depends on that layout.
        ' AT+CNMI=1,1,0,0,0 makes the modem announce new messages with +CMTI lines.
        SPM.WriteLine("AT+CMGF=1" + vbCr)
        Thread.Sleep(100)
        SPM.WriteLine("AT+CNMI=1,1,0,0,0" + vbCr)
        Thread.Sleep(100)
        ' Selects SIM storage; the "+CPMS: used,total,..." reply is what the polling loop reads to
        ' get the message count.
        SPM.WriteLine("AT+CPMS=""SM""" + vbCr)
        ttr = "#100*5*8*1*2#"
        ' The USSD string is packed by Encode7Bit and sent with AT+CUSD=1 and coding scheme 15,
        ' followed by a one-second pause before the count is polled.
        ttr = Encode7Bit(ttr)
        sLTUI = "AT+CUSD=1," + Chr(34) + ttr + Chr(34) + ",15"
        SPM.WriteLine(sLTUI + vbCr)
        Thread.Sleep(1000)
        Application.DoEvents()
        j = 0
        ' Polls up to 31 times at 150 ms for the +CPMS reply. A "+CMTI: "ME"" line seen meanwhile
        ' ticks chkReadME. A count of zero ends the method, and a nonzero count leaves the loop
        ' with mesgI set.
        Do
            Thread.Sleep(150)
            smsIn = SPM.ReadExisting()
            If smsIn.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True

            If smsIn.Contains("+CPMS:") Then
                mesgI = 0
                cI = smsIn.IndexOf("+CPMS:", 0)
                If cI = -1 Then Exit Sub
                ' Takes the three characters after "+CPMS:"; for "+CPMS: 5,30" the slice is " 5,"
                ' and Val gives 5, while "+CPMS: 12,30" yields " 12" and 12.
                mesgNum = smsIn.Substring(cI + 6, 3).Trim(vbCrLf).Trim.Trim(",")
                mesgI = Val(mesgNum)

                If mesgI = 0 Then
                    Exit Sub
                Else
                    Exit Do
                End If
            End If
            Application.DoEvents()
            j += 1
        Loop While j <= 30
        ' j passes 30 only when the loop ran out without a +CPMS reply, so an error note is
        ' prepended to txtInfo and nothing is read.
        If j > 30 Then
            txtInfo.Text = "خطء فى قراءة عدد الرسائل" + vbCrLf + txtInfo.Text
            Exit Sub
        End If

        ReDim intDelList(mesgI)
        ' Requests indexes from mesgI-1 down to 0; with mesgI = 3 it reads 2, 1, 0.
        For j = (mesgI - 1) To 0 Step -1
            ''''''''''''''''' sms reseting '''''''''''''''''''''''
            msgIndex = 0
            ' Clears the shared message fields so values from the previous message cannot carry
            ' over if parsing of this one stops early.
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""
            SPM.WriteLine("AT+CMGR=" + j.ToString + vbCr)
            smsIn = ""
            ' Builds the reply over up to 31 reads at 300 ms. A reply with a +CMGR: header and a
            ' blank line before OK counts as a complete message, and its index is queued for
            ' deletion. A bare OK ends the wait without queuing. If neither arrives, i ends at 31
            ' and the whole read pass stops.
            For i = 0 To 30
                Thread.Sleep(300)
                smsIn &= SPM.ReadExisting()
                If smsIn.Contains("+CMGR:") = True AndAlso smsIn.Contains(vbCrLf + vbCrLf + "OK") = True Then
                    intDelList(intCounter) = j
                    intCounter += 1
                    Exit For
                ElseIf smsIn.Contains(vbCrLf + "OK") = True Then
                    Exit For
                Else
                End If
                Application.DoEvents()
            Next i
            If i > 30 Then Exit For
            ' From here an exception while parsing one message jumps to BadMsg, so a malformed
            ' reply skips only that message.
            On Error GoTo BadMsg
            nexTxt = smsIn
            ' Splits the header `+CMGR: "stat","sender",,"date,time"` on commas: status, sender,
            ' the empty third field (skipped), then the date up to the comma inside the quoted
            ' timestamp, and the time up to the line end. The body is the text from there to the
            ' blank line before OK, and only its first line is kept.
            If smsIn.Length > 6 Then
                kI = nexTxt.IndexOf("+CMGR:")
                nexTxt = nexTxt.Substring(kI + 6, nexTxt.Length - kI - 6)
                kI = nexTxt.IndexOf(",")
                msgStat = nexTxt.Substring(0, kI).Trim(Chr(34)).Trim()
                nexTxt = nexTxt.Substring(kI + 1, nexTxt.Length - kI - 1)
                kI = nexTxt.IndexOf(",")
                msgSentNum = nexTxt.Substring(0, kI).Trim(Chr(34)).Trim()
                nexTxt = nexTxt.Substring(kI + 1, nexTxt.Length - kI - 1)
                kI = nexTxt.IndexOf(",")
                nexTxt = nexTxt.Substring(kI + 1, nexTxt.Length - kI - 1)
                kI = nexTxt.IndexOf(",")

                msgSentD = nexTxt.Substring(0, kI).Trim(Chr(34)).Trim()

                nexTxt = nexTxt.Substring(kI + 1, nexTxt.Length - kI - 1)
                kI = nexTxt.IndexOf(vbCrLf)

                msgSentT = nexTxt.Substring(0, kI).Trim(Chr(34)).Trim()

                nexTxt = nexTxt.Substring(kI + 1, nexTxt.Length - kI - 1)
                kI = nexTxt.IndexOf(vbCrLf + vbCrLf + "OK")
                msgSrng = nexTxt.Substring(0, kI).Trim(Chr(34)).Trim(vbCrLf).Trim
                kI = msgSrng.IndexOf(vbCrLf)
                If kI >= 0 Then msgSrng = msgSrng.Substring(0, kI).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim().Trim(vbCrLf).Trim
                ' English service failures are prepended to txtInfo, bump the lblSmsCE counter,
                ' and are recorded with the placeholder number "000000" and amount 0.
                If msgSrng.Contains("Your request cannot be processed at this time") Then
                    txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                ElseIf msgSrng.Contains("2071:Invalid") Then
                    txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                ElseIf msgSrng.Contains("210:Transaction number") Then

                    ' The recipient is the 11 characters after "L.E to ", or after "To recharge "
                    ' when that phrase is absent. The amount comes from 6 characters after "to
                    ' recharge", or after "L.E ", read through GetNumberFromString.
                    kI = msgSrng.IndexOf("L.E to ")
                    NumE = msgSrng.Substring(kI + 7, 11).Trim
                    If kI < 0 Then NumE = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                    kI = msgSrng.IndexOf("to recharge")
                    nrecSac = GetNumberFromString(msgSrng.Substring(kI + 11, 6).Trim(Chr(34)))
                    If kI < 0 Then nrecSac = GetNumberFromString(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 6).Trim(Chr(34)))
                    srngT = 0
                    If msgSrng.Contains("Your new balance is") Then
                        kI = msgSrng.IndexOf("balance is")
                        srngT = GetNumberFromString(msgSrng.Substring(kI + 11, msgSrng.Length - 11 - kI).Trim(Chr(34)))

                        ' Balance rule used across branches: the label takes the new balance only
                        ' when it is lower than the shown value or the shown value is zero, blank
                        ' or non-numeric (Val gives 0), so the label keeps the lowest balance
                        ' seen.
                        If srngT < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = srngT
                        End If
                    End If

                    ' Only a recipient of at least 11 characters is recorded, with kind 1.
                    If NumE.Length >= 11 Then

                        AddSmsRep(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)

                    End If

                ElseIf msgSrng.Contains("Recharging of EGP") Then
                    ' The number is the 12 characters after the first "to" in any letter case, and
                    ' the amount is 6 characters after "of EGP". The balance follows the
                    ' 14-character "balance is EGP".
                    kI = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                    NumE = msgSrng.Substring(kI + 2, 12).Trim
                    kI = msgSrng.IndexOf("of EGP")
                    nrecSac = GetNumberFromString(msgSrng.Substring(kI + 6, 6).Trim(Chr(34)))
                    srngT = 0
                    If msgSrng.Contains("Your new balance is") Then
                        kI = msgSrng.IndexOf("balance is EGP")
                        srngT = GetNumberFromString(msgSrng.Substring(kI + 14, msgSrng.Length - 14 - kI).Trim(Chr(34)))

                        If srngT < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = srngT
                        End If
                    End If

                    If NumE.Length >= 11 Then

                        AddSmsRep(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)

                    End If
                ElseIf msgSrng.Contains("8115:Transfer of product") Then
                    ' Incoming transfers record the counterpart through AddImpSms instead of
                    ' AddSmsRep. They overwrite lblBalanceM outright rather than keeping the
                    ' lowest value. The amount is the 7 characters after "eTopUp:", and the
                    ' balance follows the 29-character "balance of product(s) eTopUp:".
                    kI = msgSrng.IndexOf("done by")
                    NumE = msgSrng.Substring(kI + 7, 12).Trim
                    kI = msgSrng.IndexOf("eTopUp:")
                    nrecSac = GetNumberFromString(msgSrng.Substring(kI + 7, 7).Trim(Chr(34)))
                    srngT = 0
                    If msgSrng.Contains("Your new balance ") Then
                        kI = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        srngT = GetNumberFromString(msgSrng.Substring(kI + 29, msgSrng.Length - 29 - kI).Trim(Chr(34)))

                        lblBalanceM.Text = srngT
                    End If
                    AddImpSms(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)
                ElseIf msgSrng.Contains("Recharging of product(s)") Then
                    kI = msgSrng.IndexOf("from ")
                    NumE = msgSrng.Substring(kI + 5, 12).Trim
                    kI = msgSrng.IndexOf("eTopUp:")
                    nrecSac = GetNumberFromString(msgSrng.Substring(kI + 7, 7).Trim(Chr(34)))
                    srngT = 0
                    If msgSrng.Contains("Your new balance ") Then
                        kI = msgSrng.IndexOf("is EGP eTopUp:")
                        srngT = GetNumberFromString(msgSrng.Substring(kI + 14, msgSrng.Length - 14 - kI).Trim(Chr(34)))

                        lblBalanceM.Text = srngT
                    End If
                    AddImpSms(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)

                ElseIf msgSrng.Contains("Transfer request of product(s)") Then
                    ' A transfer request has no counterpart number, so "0000" and kind 11 are
                    ' passed.
                    NumE = "0000"
                    kI = msgSrng.IndexOf("eTopUp:")
                    nrecSac = GetNumberFromString(msgSrng.Substring(kI + 7, 7).Trim(Chr(34)))
                    srngT = 0
                    If msgSrng.Contains("Your new balance ") Then
                        kI = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        srngT = GetNumberFromString(msgSrng.Substring(kI + 29, msgSrng.Length - 29 - kI).Trim(Chr(34)))

                        lblBalanceM.Text = srngT
                    End If
                    AddSmsRep(NumE, msgSentT, msgSrng, nrecSac, 11, msgSentD)

                Else
                    ' The balance enquiry is checked before any decoding, on the raw body.
                    If msgSrng.Contains("Your balance for the product") Then
                        kI = msgSrng.IndexOf("eTopUp:")
                        srngT = Val(GetNumberFromString(msgSrng.Substring(kI + 7, msgSrng.Length - 7 - kI).Trim(Chr(34))))

                        If srngT < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = srngT
                        End If
                    End If

                    ' When chkMsgCode returns True, the body is turned into bytes by
                    ' StrToByteArray and decoded as big-endian UTF-16, so the Arabic phrase tests
                    ' below see readable text.
                    If chkMsgCode(msgSrng) Then
                        b = StrToByteArray(msgSrng)
                        msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(b)
                    End If
                    ' The number is 11 characters starting 6 after the number marker, which skips
                    ' the marker and a space. Once a recharge is recorded, Exit For ends the whole
                    ' read pass, so lower indexes stay on the SIM for the recount and
                    ' ReadSMSSM30Mobinil.
                    If msgSrng.Contains("لشحن") Then
                        kI = msgSrng.IndexOf("للرقم")
                        NumE = msgSrng.Substring(kI + 6, 11).Trim
                        kI = msgSrng.IndexOf("لشحن")
                        nrecSac = GetNumberFromString(msgSrng.Substring(kI + 4, 7).Trim(Chr(34)))
                        If NumE.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then


                            AddSmsRep(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)
                            Exit For
                        End If
                    End If
                    If msgSrng.Contains("تم شحن") Then
                        kI = msgSrng.IndexOf("للرقم ")
                        NumE = msgSrng.Substring(kI + 6, 11).Trim
                        kI = msgSrng.IndexOf("شحن")
                        nrecSac = GetNumberFromString(msgSrng.Substring(kI + 3, 7).Trim(Chr(34)))
                        kI = msgSrng.IndexOf("رصيدك الجديد")
                        ' The balance is read from after the 12-character balance phrase, dropping
                        ' the last character of the body.
                        srngT = GetNumberFromString(msgSrng.Substring(kI + 12, msgSrng.Length - 13 - kI).Trim(Chr(34)))

                        If srngT < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = srngT
                        End If

                        If NumE.Length >= 11 Then


                            If msgSrng.Contains("للرقم ") Then AddSmsRep(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)
                            Exit For
                        End If
                    End If
                    ' Arabic incoming sales go to AddImpSms and outgoing transfers to AddSmsRep.
                    ' The two failure phrases mirror the English failure branch but pass kind 0.
                    If msgSrng.Contains("تم استقبال مبيعات بمبل") Then
                        kI = msgSrng.IndexOf("رقم ")
                        NumE = msgSrng.Substring(kI + 4, 12).Trim
                        kI = msgSrng.IndexOf("eTopUp:")
                        nrecSac = GetNumberFromString(msgSrng.Substring(kI + 7, 7).Trim(Chr(34)))


                        AddImpSms(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)
                    ElseIf msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then
                        kI = msgSrng.IndexOf("لرقم ")
                        NumE = msgSrng.Substring(kI + 5, 12).Trim
                        kI = msgSrng.IndexOf("eTopUp:")
                        nrecSac = GetNumberFromString(msgSrng.Substring(kI + 7, 8).Trim(Chr(34)))


                        AddSmsRep(NumE, msgSentT, msgSrng, nrecSac, 1, msgSentD)
                    ElseIf msgSrng.Contains("تحويل غير سليمة") Then
                        txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                        AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                    ElseIf msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then
                        txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                        AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                    ElseIf msgSrng.Contains("رصيدك الجديد هو") Then
                        kI = msgSrng.IndexOf("الجديد هو ")
                        srngT = GetNumberFromString(msgSrng.Substring(kI + 10, 8).Trim(Chr(34)))

                        If srngT < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = srngT
                        End If
                    ElseIf msgSrng.Contains("رصيدك الجديد") Then
                        kI = msgSrng.IndexOf("eTopUp:")
                        srngT = Val(GetNumberFromString(msgSrng.Substring(kI + 7, msgSrng.Length - 8 - kI).Trim(Chr(34))))

                        If srngT < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = srngT
                        End If
                    ElseIf msgSrng.Contains("رصيدك للمنتج") Then
                        kI = msgSrng.IndexOf("eTopUp:")
                        srngT = Val(GetNumberFromString(msgSrng.Substring(kI + 7, msgSrng.Length - 7 - kI).Trim(Chr(34))))

                        If srngT < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = srngT
                        End If
                    ElseIf msgSrng.Contains("طلب تحويل للمنتج") Then
                        ' A transfer request is recorded with "000000" and the amount read after
                        ' "eTopUp:".
                        kI = msgSrng.IndexOf("eTopUp:")
                        nrecSac = GetNumberFromString(msgSrng.Substring(kI + 7, 8).Trim(Chr(34)))


                        AddSmsRep("000000", msgSentT, msgSrng, nrecSac, 1, msgSentD)
                    End If
                End If
            End If

BadMsg:
            ' Clears the active error state; without it, a second error after a handled one would
            ' not reach BadMsg for the next message.
            On Error GoTo -1
            Application.DoEvents()
        Next j
        On Error Resume Next
        ' Deletes only the queued indexes, 250 ms apart, with errors ignored; messages whose reply
        ' never completed stay on the SIM.
        For j = 0 To intCounter - 1 Step 1
            SPM.WriteLine("AT+CMGD=" + intDelList(j).ToString + vbCr)
            Thread.Sleep(250)
            Application.DoEvents()
        Next j

        ' Recounts after deletion with up to 21 polls. If the SIM still reports messages,
        ' ReadSMSSM30Mobinil takes over; a zero count or no reply just ends the method.
        SPM.WriteLine("AT+CPMS=""SM""" + vbCr)
        j = 0
        Do
            Thread.Sleep(150)
            smsIn = SPM.ReadExisting()
            If smsIn.Contains("+CPMS:") Then
                mesgI = 0
                cI = smsIn.IndexOf("+CPMS:", 0)
                If cI = -1 Then Exit Sub
                mesgNum = smsIn.Substring(cI + 6, 3).Trim(vbCrLf).Trim.Trim(",")
                mesgI = Val(mesgNum)
                If mesgI = 0 Then
                    Exit Do
                Else
                    ReadSMSSM30Mobinil()
                    Exit Do
                End If
            End If
            Application.DoEvents()
            j += 1
        Loop While j <= 20
    End Sub


End Class
