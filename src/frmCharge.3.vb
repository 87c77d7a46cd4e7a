Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

    Private Sub ReadSMSSMMobinil()
        ' check if there are SMSs
        On Error Resume Next
        Dim NumOfMsgs(100) As String
        Dim msgSrrt As Integer = 0
        Dim XCM As Integer = 0
        Dim XCM2 As Integer = 0
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim msgInd As String
        Dim c As Integer
        Dim indOf As Integer
        Dim tmpMsg As String
        ' Storage indexes of messages whose read reply came back complete; only these are deleted
        ' at the end, and the array grows past its initial 41 slots when needed.
        Dim ChatWind(40) As Integer
        Dim indxchat As Integer = 0
        Dim isRead As Integer = -1
        Dim numCS As String
        Dim payBalance As Double
        Dim newBalance As Double
        Dim Mobinilpin As String
        Dim cmd1 As String


        ' Cleared on every run before any modem traffic.
        msgInd = ""
        OldNumber1 = ""
        OldNumber2 = ""

        ' The modem is set to text mode, new-message indications are enabled and SIM storage is
        ' selected; the 100 ms pauses give it time to take each command before the next is
        ' written.
        Application.DoEvents()
        SPM.WriteLine("AT+CMGF=1" & vbCr)
        Threading.Thread.Sleep(100)
        SPM.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        Threading.Thread.Sleep(100)
        SPM.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & vbCr)


        ' The USSD string is 7-bit encoded by publicdic.Encode7Bit before being sent with AT+CUSD
        ' and data coding scheme 15; the one-second pause lets the request go out before the port
        ' is polled.
        Mobinilpin = "#100*5*8*1*2#"
        Mobinilpin = publicdic.Encode7Bit(Mobinilpin)
        cmd1 = "AT+CUSD=1,""" & Mobinilpin & """,15"
        SPM.WriteLine(cmd1 & vbCr)
        Threading.Thread.Sleep(1000)

        Application.DoEvents()

        ' read if any available SMS

        For i = 0 To 30
            ' Polls up to 31 times at 150 ms for the storage reply; each ReadExisting replaces the
            ' previous text rather than adding to it.
            Threading.Thread.Sleep(150)
            msgInd = SPM.ReadExisting()
            ' A new-message notice for phone memory ("ME") only ticks chkReadME.
            If msgInd.Contains("+CMTI: " & Chr(34) & "ME" & Chr(34) & ",") Then
                chkReadME.Checked = True
            End If
            If msgInd.Contains("+CPMS:") Then
                c = msgInd.IndexOf("+CPMS:", 0)
                If c = -1 Then
                    Exit Sub
                End If

                ' The used-message count is taken from the three characters after "+CPMS:". For a
                ' reply starting "+CPMS: 5,30" the window is " 5,", which trims to "5", so j = 5;
                ' a two-digit count such as " 12" also fits. A count of 0 ends the method with no
                ' reads or deletes.
                j = Val(msgInd.Substring(c + 6, 3).Trim(vbCr).Trim().Trim(","))
                If j = 0 Then
                    Exit Sub
                End If
                Exit For
            End If

            Application.DoEvents()
        Next

        ' i only reaches 31 when the loop ran out without an Exit For, meaning no storage reply
        ' was seen; an error notice is prepended to txtInfo and nothing is read.
        If i > 30 Then
            txtInfo.Text = "خطء فى قراءة عدد الرسائل" & vbCrLf & txtInfo.Text
            Exit Sub
        End If

        ' Read the available messages
        For i = j - 1 To 0 Step -1

            ' These fields are emptied before each read so a message that fails to parse shows
            ' blanks instead of the previous message's values.
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""

            ' Storage indexes are read from j - 1 down to 0. The reply can arrive in pieces, so it
            ' is accumulated over up to 31 polls of 300 ms.
            SPM.WriteLine("AT+CMGR=" & i.ToString & vbCr)
            msgInd = ""
            For msgSrrt = 0 To 30
                Threading.Thread.Sleep(300)
                msgInd &= SPM.ReadExisting()
                ' A full reply has the "+CMGR:" header and a blank line before "OK"; only then is
                ' the index recorded for deletion. A bare "OK" with no header ends polling without
                ' recording the index.
                If msgInd.Contains("+CMGR:") AndAlso msgInd.Contains(vbCrLf & vbCrLf & "OK") Then
                    If XCM2 > ChatWind.GetUpperBound(0) Then ReDim Preserve ChatWind(XCM2)
                    ChatWind(XCM2) = i
                    XCM2 = XCM2 + 1
                    Exit For
                End If
                If msgInd.Contains(vbCrLf & "OK") Then
                    Exit For
                End If
                Application.DoEvents()
            Next
            ' No "OK" at all after every poll stops reading the remaining indexes, but the delete
            ' and re-check steps below still run.
            If msgSrrt > 30 Then
                Exit For
            End If

            ' split sms info
            On Error GoTo BadMsg
            tmpMsg = msgInd
            If msgInd.Length > 6 Then
                ' The header is cut at commas in order: status, sender number, a third field that
                ' is discarded, then the date. The timestamp holds a comma of its own, so its date
                ' part lands in msgSentD and the time part, up to the line end, in msgSentT.
                indOf = tmpMsg.IndexOf("+CMGR:")
                tmpMsg = tmpMsg.Substring(indOf + 6, tmpMsg.Length - indOf - 6)
                indOf = tmpMsg.IndexOf(",")
                msgStat = tmpMsg.Substring(0, indOf).Trim(Chr(34)).Trim
                tmpMsg = tmpMsg.Substring(indOf + 1, tmpMsg.Length - indOf - 1)
                indOf = tmpMsg.IndexOf(",")
                msgSentNum = tmpMsg.Substring(0, indOf).Trim(Chr(34)).Trim
                tmpMsg = tmpMsg.Substring(indOf + 1, tmpMsg.Length - indOf - 1)
                indOf = tmpMsg.IndexOf(",")
                tmpMsg = tmpMsg.Substring(indOf + 1, tmpMsg.Length - indOf - 1)
                indOf = tmpMsg.IndexOf(",")
                msgSentD = tmpMsg.Substring(0, indOf).Trim(Chr(34)).Trim
                tmpMsg = tmpMsg.Substring(indOf + 1, tmpMsg.Length - indOf - 1)
                indOf = tmpMsg.IndexOf(vbCrLf)
                msgSentT = tmpMsg.Substring(0, indOf).Trim(Chr(34)).Trim
                ' Cutting one past the CR leaves the LF at the start of the body; the Trim calls
                ' on the next lines remove it. The body ends at the blank line before "OK".
                tmpMsg = tmpMsg.Substring(indOf + 1, tmpMsg.Length - indOf - 1)
                indOf = tmpMsg.IndexOf(vbCrLf & vbCrLf & "OK")
                msgSrng = tmpMsg.Substring(0, indOf).Trim(Chr(34)).Trim(vbCr).Trim
                ' Only the first line of a multi-line body is kept for matching.
                indOf = msgSrng.IndexOf(vbCrLf)
                If indOf >= 0 Then
                    msgSrng = msgSrng.Substring(0, indOf).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim(vbCr).Trim
                End If

                ' This check runs before the conversion further down, so it matches the body in
                ' the raw form it was received in.
                If msgSrng.Contains("0627064806340643002006390644064900200627064406270646062A064706270621002000300020064A0631062C06490020062706440634062D0646002E") Then ' رصيدكم الحالى للشحن على الطاير قد اوشك على الانتهاء 0يرجى الشحن.
                    txtInfo.Text = "رصيدكم الحالى للشحن على الطاير قد اوشك على الانتهاء 0 يرجى الشحن." & vbCrLf & txtInfo.Text

                ElseIf msgSrng.Contains("Your request cannot be processed at this time") Then 'Your request cannot be processed at this time. Please try again after a minute or two.
                    txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                    ' Rejected requests increment the lblSmsCE counter and are logged against the
                    ' number "000000" with no amount.
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)

                ElseIf msgSrng.Contains("2071:Invalid") Then ' لا يمكن تنفيذ طلبك فى هذ الوقت يرجى تلبية طلبك بعد مرور دقيقة او اثنين2071:Invalid
                    txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)

                ElseIf msgSrng.Contains("210:Transaction number") Then
                    ' The customer number is the 11 characters after "L.E to "; when that phrase
                    ' is absent it is taken after "To recharge " instead. The amount likewise
                    ' falls back from "to recharge" to "L.E ".
                    indOf = msgSrng.IndexOf("L.E to ")
                    numCS = msgSrng.Substring(indOf + 7, 11).Trim
                    If indOf < 0 Then numCS = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                    indOf = msgSrng.IndexOf("to recharge")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 11, 6).Trim(Chr(34)))
                    If indOf < 0 Then payBalance = GetNumberFromString(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 6).Trim(Chr(34)))
                    newBalance = 0
                    If msgSrng.Contains("Your new balance is") Then
                        indOf = msgSrng.IndexOf("balance is")
                        newBalance = GetNumberFromString((msgSrng.Substring(indOf + 11, msgSrng.Length - 11 - indOf)).Trim(Chr(34)))
                        ' The balance label only moves down: with 500 shown, a reported 480
                        ' replaces it but 520 does not. A label that is empty or not positive
                        ' always takes the new value.
                        If newBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = newBalance
                        End If
                    End If
                    ' Only a number of at least 11 characters is logged; shorter ones leave no
                    ' record.
                    If numCS.Length >= 11 Then
                        AddSmsRep(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)
                    End If

                ElseIf msgSrng.Contains("Recharging of EGP") Then 'Recharging of EGP 20 to ... done successfully.  Your new balance is EGP 154
                    ' The case-insensitive search finds the first "to" in either case; 12
                    ' characters after it are trimmed to the number.
                    indOf = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                    numCS = msgSrng.Substring(indOf + 2, 12).Trim
                    indOf = msgSrng.IndexOf("of EGP")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 6, 6).Trim(Chr(34)))
                    newBalance = 0
                    If msgSrng.Contains("Your new balance is") Then
                        indOf = msgSrng.IndexOf("balance is EGP")
                        ' "balance is EGP" is 14 characters, so for "...Your new balance is EGP
                        ' 154" the text " 154" is passed to GetNumberFromString.
                        newBalance = GetNumberFromString((msgSrng.Substring(indOf + 14, msgSrng.Length - 14 - indOf)).Trim(Chr(34)))
                        If newBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = newBalance
                        End If
                    End If
                    If numCS.Length >= 11 Then
                        AddSmsRep(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)
                    End If

                ElseIf msgSrng.Contains("8115:Transfer of product") Then ' Transfer of product (236) from ... to 0 done by ..., eTopUp:6. Your new balance of product(s) eTopUp:6 is 58
                    indOf = msgSrng.IndexOf("done by")
                    numCS = msgSrng.Substring(indOf + 7, 12).Trim
                    indOf = msgSrng.IndexOf("eTopUp:")
                    ' Seven characters after the first "eTopUp:" carry the amount. In these eTopUp
                    ' transfer branches the balance label is overwritten even when the new value
                    ' is higher, and the record goes to AddImpSms rather than AddSmsRep.
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 7, 7).Trim(Chr(34)))
                    newBalance = 0
                    If msgSrng.Contains("Your new balance ") Then
                        indOf = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        ' 29 is the length of "balance of product(s) eTopUp:", so everything after
                        ' it to the end is read as the balance.
                        newBalance = GetNumberFromString((msgSrng.Substring(indOf + 29, msgSrng.Length - 29 - indOf)).Trim(Chr(34)))
                        lblBalanceM.Text = newBalance
                    End If
                    AddImpSms(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)

                ElseIf msgSrng.Contains("Recharging of product(s)") Then 'Recharging of product(s) 116 from ... done successfully. Your new balance of  is EGP eTopUp:49
                    indOf = msgSrng.IndexOf("from ")
                    numCS = msgSrng.Substring(indOf + 5, 12).Trim
                    indOf = msgSrng.IndexOf("eTopUp:")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 7, 7).Trim(Chr(34)))
                    newBalance = 0
                    If msgSrng.Contains("Your new balance ") Then
                        indOf = msgSrng.IndexOf("is EGP eTopUp:")
                        ' 14 is the length of "is EGP eTopUp:".
                        newBalance = GetNumberFromString((msgSrng.Substring(indOf + 14, msgSrng.Length - 14 - indOf)).Trim(Chr(34)))
                        lblBalanceM.Text = newBalance
                    End If
                    AddImpSms(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)

                ElseIf msgSrng.Contains("Transfer request of product(s)") Then
                    ' No customer number is taken from this message, so "0000" is logged with 11
                    ' in the argument position where other branches pass 1.
                    numCS = "0000"
                    indOf = msgSrng.IndexOf("eTopUp:")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 7, 7).Trim(Chr(34)))
                    newBalance = 0
                    If msgSrng.Contains("Your new balance ") Then
                        indOf = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        newBalance = GetNumberFromString((msgSrng.Substring(indOf + 29, msgSrng.Length - 29 - indOf)).Trim(Chr(34)))
                        lblBalanceM.Text = newBalance
                    End If
                    AddSmsRep(numCS, msgSentT, msgSrng, payBalance, 11, msgSentD)

                ElseIf msgSrng.Contains("Your balance for the product") Then
                    indOf = msgSrng.IndexOf("eTopUp:")
                    newBalance = Val(GetNumberFromString((msgSrng.Substring(indOf + 7, msgSrng.Length - 7 - indOf)).Trim(Chr(34))))
                    If newBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newBalance
                    End If
                End If

                ' When publicdic.chkMsgCode flags the body as encoded, it is turned into bytes and
                ' decoded as big-endian UTF-16, so the Arabic checks below see readable text; the
                ' English checks above saw it unconverted.
                If publicdic.chkMsgCode(msgSrng) Then
                    Dim bytStr As Byte()
                    bytStr = publicdic.StrToByteArray(msgSrng)
                    msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(bytStr)
                End If

                If msgSrng.Contains("لشحن") Then 'ـتم شحن كارت ب20000جنيه و النقط المرادفة لشحن الكارت ب20000جنيه و للرقم ...
                    indOf = msgSrng.IndexOf("للرقم")
                    ' The number is 11 characters after "للرقم" plus one space. A match that is
                    ' logged skips every remaining check for this message; otherwise the checks
                    ' below still run.
                    numCS = msgSrng.Substring(indOf + 6, 11).Trim
                    indOf = msgSrng.IndexOf("لشحن")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 4, 7).Trim(Chr(34)))
                    If numCS.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then
                        AddSmsRep(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)
                        Continue For
                    End If
                End If

                If msgSrng.Contains("تم شحن") Then 'تم شحن كارت ب200جنيه لرقمكم ... يمكنكم استكمال الشحن عن طريق كارت اخر بفئة 200 جنيه رصيدك الجديد 4655 جنيه 
                    indOf = msgSrng.IndexOf("للرقم ")
                    numCS = msgSrng.Substring(indOf + 6, 11).Trim
                    indOf = msgSrng.IndexOf("شحن")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 3, 7).Trim(Chr(34)))
                    indOf = msgSrng.IndexOf("رصيدك الجديد")
                    ' The balance runs from after the 12-character phrase to one character before
                    ' the end, dropping the final character.
                    newBalance = GetNumberFromString((msgSrng.Substring(indOf + 12, msgSrng.Length - 13 - indOf)).Trim(Chr(34)))
                    If newBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newBalance
                    End If
                    If numCS.Length >= 11 Then
                        If msgSrng.Contains("للرقم ") Then AddSmsRep(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)
                        Continue For
                    End If
                End If

                If msgSrng.Contains("تم استقبال مبيعات بمبل") Then 'تم استقبال مبيعات بمبلع 4000جنية من الرقم ...,eTopUp:9 وبعد التعديل اصبح رصيدك الجديد 31661جنيه.
                    ' "رقم " also matches inside "الرقم ", so the 12 characters after it hold the
                    ' number.
                    indOf = msgSrng.IndexOf("رقم ")
                    numCS = msgSrng.Substring(indOf + 4, 12).Trim
                    indOf = msgSrng.IndexOf("eTopUp:")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 7, 7).Trim(Chr(34)))
                    AddImpSms(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)

                ElseIf msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then 'تمت بنجاح عملية تحويل مبيعات بمبلغ 100 جنية لرقم  ..., eTopUp:40 
                    indOf = msgSrng.IndexOf("لرقم ")
                    numCS = msgSrng.Substring(indOf + 5, 12).Trim
                    indOf = msgSrng.IndexOf("eTopUp:")
                    payBalance = GetNumberFromString(msgSrng.Substring(indOf + 7, 8).Trim(Chr(34)))
                    AddSmsRep(numCS, msgSentT, msgSrng, payBalance, 1, msgSentD)

                ElseIf msgSrng.Contains("تحويل غير سليمة") Then 'عملية تحويل غير سليمة. رجاء تكرار العملية. eTopUp:41 بنجاح
                    txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)

                ElseIf msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then 'لا يمكن تنفيذ طلبك في هذا الوقت يرجي تلبية طلبك بعد مرور دقيقة او اثنين
                    txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)

                ElseIf msgSrng.Contains("رصيدك الجديد هو") Then
                    indOf = msgSrng.IndexOf("الجديد هو ")
                    newBalance = GetNumberFromString(msgSrng.Substring(indOf + 10, 8).Trim(Chr(34)))
                    If newBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newBalance
                    End If

                ElseIf msgSrng.Contains("رصيدك الجديد") Then 'رصيدك الجديد اصبح =eTopUp:573 جنية.يستطيع تلميذك الأن معاودة القيام بعملية الشراء
                    indOf = msgSrng.IndexOf("eTopUp:")
                    ' The length - 8 - indOf window stops one character short of the end.
                    newBalance = Val(GetNumberFromString((msgSrng.Substring(indOf + 7, msgSrng.Length - 8 - indOf)).Trim(Chr(34))))
                    If newBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newBalance
                    End If

                ElseIf msgSrng.Contains("رصيدك للمنتج") Then 'تم تحويل عملتك من eTopUp: بنجاح. رصيدك للمنتج 7 = 68
                    indOf = msgSrng.IndexOf("eTopUp:")
                    newBalance = Val(GetNumberFromString((msgSrng.Substring(indOf + 7, msgSrng.Length - 7 - indOf)).Trim(Chr(34))))
                    If newBalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newBalance
                    End If

                ElseIf msgSrng.Contains("طلب تحويل للمنتج") Then 'طلب تحويل للمنتج eTopUp:300 نقاط سيتم تحويلها للرقم ... في حين انتظار المعالجة
                    indOf = msgSrng.IndexOf("eTopUp:")
                    payBalance = GetNumberFromString((msgSrng.Substring(indOf + 7, 8).Trim(Chr(34))))
                    AddSmsRep("000000", msgSentT, msgSrng, payBalance, 1, msgSentD)

                End If

            End If

' Reached both after a normal parse and after an error; On Error GoTo -1 clears the pending
' exception so the handler set again on the next pass can trap a new one.
BadMsg:
            On Error GoTo -1
            Application.DoEvents()
        Next
        ' Errors during deletion and the final check are skipped again rather than sent to BadMsg.
        On Error Resume Next


        'Delete Msgs 
        For i = 0 To XCM2 - 1
            SPM.WriteLine("AT+CMGD=" & ChatWind(i).ToString & vbCr)
            Threading.Thread.Sleep(250)
            Application.DoEvents()
        Next

        ' Storage is queried again after the deletes. If messages remain, for example ones that
        ' arrived during this run, ReadSMSSM30Mobinil is called once; a count of 0 or no reply
        ' within 21 polls ends the method.
        SPM.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & vbCr)
        For i = 0 To 20
            Threading.Thread.Sleep(150)
            msgInd = SPM.ReadExisting()
            If msgInd.Contains("+CPMS:") Then
                c = msgInd.IndexOf("+CPMS:", 0)
                If c = -1 Then
                    Exit Sub
                End If
                j = Val(msgInd.Substring(c + 6, 3).Trim(vbCr).Trim().Trim(","))
                If j = 0 Then
                    Exit For
                End If

                ReadSMSSM30Mobinil()

                Exit For
            End If

            Application.DoEvents()
        Next

    End Sub

End Class
