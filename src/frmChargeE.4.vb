Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Scans SIM slots 29 down to 0 on the SPM port one at a time with AT+CMGR. It parses each
    ''' message and matches the body against known English and Arabic reply texts. It updates
    ''' lblBalanceM and txtInfo and records entries through AddSmsRep or AddImpSms. Deletion happens
    ''' only after the whole scan, using the slot numbers collected in times. Any failure inside the
    ''' parsing block jumps to GOTO2, which skips the rest of that slot.
    ''' </summary>
    Private Sub ReadSMSSM30Mobinil()
        On Error Resume Next
        Dim myArrC(100) As String
        Dim i As Integer = 0
        Dim l As Integer = 0
        Dim myLen As Integer = 0
        Dim myArrCc As Integer = -1
        Dim myStr, myStrx As String
        Dim xx, myLoc, myLoc2 As Integer
        ' Holds the slot numbers that returned a message. The loop visits 30 slots (29 to 0), so
        ' at most 30 of the 40 entries are used.
        Dim times(39) As Integer
        Dim myCounter As Integer = 0
        Dim myArr() As Byte
        ' OldNumber1 and OldNumber2 are form-level fields. They are only cleared here and not
        ' otherwise touched in this method.
        myStr = "" : OldNumber1 = "" : OldNumber2 = ""
        Application.DoEvents()
        For xx = 29 To 0 Step -1
            ' These are the form-level fields that ExtractMsgV also fills. They are reset per slot
            ' so a slot that fails to parse cannot carry over values from the previous one.
            msgIndex = 0 : msgStat = "" : msgSentNum = "" : msgSentD = "" : msgSentT = "" : msgSrng = ""
            SPM.WriteLine("AT+CMGR=" & xx.ToString & "" & Chr(13))
            myStr = ""
            ' Polls up to 31 times at 300 ms each, so one slot can take about 9.3 seconds. The
            ' reply is accumulated because ReadExisting returns only what has arrived so far.
            For i = 0 To 30
                Threading.Thread.Sleep(300)
                myStr = myStr & SPM.ReadExisting
                ' Any unsolicited notice of a new message in phone memory seen here turns on
                ' chkReadME. ReadSMSVoda later uses that checkbox to decide whether to read the
                ' phone store as well.
                If myStr.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True
                ' A reply containing +CMGR is complete only when a blank line precedes OK. Only
                ' such slots are stored in times for deletion. A reply with OK but no +CMGR means
                ' the slot is empty, and polling stops without recording it.
                If myStr.Contains("+CMGR:") Then
                    If myStr.Contains(vbCrLf & vbCrLf & "OK") Then
                        times(myCounter) = xx
                        myCounter = myCounter + 1
                        Exit For
                    End If
                Else
                    If myStr.Contains(vbCrLf & "OK") Then Exit For
                End If
                Application.DoEvents()
            Next i
            Dim myst As String
            ' From here on, an exception jumps straight to GOTO2. That abandons this slot's
            ' parsing, but the slot number may already be in times and will still be deleted.
            On Error GoTo GOTO2
            myst = myStr
            ' Six characters is the length of "+CMGR:". An empty or shorter reply cannot hold a
            ' header, so the slot is skipped.
            If myStr.Length <= 6 Then
                GoTo GOTO2
            End If
            ' The header is cut field by field at commas: status, sender, an empty field skipped,
            ' then date. The time runs up to the first CRLF, because the timestamp's own comma
            ' splits it from the date.
            myLoc = myst.IndexOf("+CMGR:")
            myst = myst.Substring(myLoc + 6, myst.Length - myLoc - 6)
            myLoc = myst.IndexOf(",")
            msgStat = myst.Substring(0, myLoc).Trim(""""c).Trim
            myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
            myLoc = myst.IndexOf(",")
            msgSentNum = myst.Substring(0, myLoc).Trim(""""c).Trim
            myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
            myLoc = myst.IndexOf(",")
            myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
            myLoc = myst.IndexOf(",")
            msgSentD = myst.Substring(0, myLoc).Trim(""""c).Trim
            myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
            myLoc = myst.IndexOf(vbCrLf)
            msgSentT = myst.Substring(0, myLoc).Trim(""""c).Trim
            ' Skipping one character past the CR leaves a leading LF, which the Trim calls below
            ' remove. The body is everything up to the blank line before OK.
            myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
            myLoc = myst.IndexOf(vbCrLf & vbCrLf & "OK")
            msgSrng = myst.Substring(0, myLoc).Trim(""""c).Trim(vbCr).Trim
            ' The English error replies are checked on the raw body, before any decoding. They are
            ' logged to txtInfo, increment the lblSmsCE counter, and are recorded with the
            ' placeholder number 000000 and value 0.
            If msgSrng.Contains("Your request cannot be processed at this time") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                GoTo GOTO2
            End If

            If msgSrng.Contains("2071:Invalid") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                GoTo GOTO2
            End If

            If msgSrng.Contains("210:Transaction number") Then
                ' The number is taken as 11 characters after "L.E to " (7 characters). If that
                ' marker is missing, IndexOf gives -1 and the number is re-read after "To recharge
                ' " (12 characters) instead.
                myLoc = msgSrng.IndexOf("L.E to ")
                Dim mynum As String = msgSrng.Substring(myLoc + 7, 11).Trim
                If myLoc < 0 Then mynum = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                myLoc = msgSrng.IndexOf("to recharge")
                ' "to recharge" is 11 characters long, so the amount is parsed from the next 6
                ' characters. If that phrase is absent, the 6 characters after "L.E " are used
                ' instead.
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 11, 6).Trim(""""c))
                If myLoc < 0 Then myVal = GetNumberFromString(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 6).Trim(""""c))
                Dim myBal As Double = 0
                If msgSrng.Contains("Your new balance is") Then
                    myLoc = msgSrng.IndexOf("balance is")
                    ' The offset 11 is the length of "balance is" plus the following space. The
                    ' rest of the text is handed to GetNumberFromString.
                    myBal = GetNumberFromString(msgSrng.Substring(myLoc + 11, msgSrng.Length - 11 - myLoc).Trim(""""c))
                    ' The displayed balance only moves down, unless it is zero or negative. With
                    ' the label at 500, a reply of 450 sets 450, while 600 leaves 500.
                    If (myBal) < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = myBal
                End If
                ' An entry is recorded only when the extracted number is at least 11 characters
                ' long. Otherwise the message is still consumed, and its slot is deleted at the
                ' end.
                If mynum.Length >= 11 Then AddSmsRep(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If
            If msgSrng.Contains("Recharging of EGP") Then
                ' The search ignores case, so the first "to" or "To" anywhere in the body sets the
                ' start of the 12-character number window.
                myLoc = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                Dim mynum As String = msgSrng.Substring(myLoc + 2, 12).Trim
                myLoc = msgSrng.IndexOf("of EGP")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 6, 6).Trim(""""c))
                Dim myBal As Double = 0
                If msgSrng.Contains("Your new balance is") Then
                    myLoc = msgSrng.IndexOf("balance is EGP")
                    ' The offset 14 is the length of "balance is EGP", so parsing starts just
                    ' after the currency marker.
                    myBal = GetNumberFromString(msgSrng.Substring(myLoc + 14, msgSrng.Length - 14 - myLoc).Trim(""""c))
                    If (myBal) < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = myBal
                End If
                If mynum.Length >= 11 Then AddSmsRep(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If
            ' These transfer replies go to AddImpSms, not AddSmsRep. Their new-balance value
            ' overwrites lblBalanceM unconditionally, unlike the lower-only rule used elsewhere.
            If msgSrng.Contains("8115:Transfer of product") Then
                myLoc = msgSrng.IndexOf("done by")
                Dim mynum As String = msgSrng.Substring(myLoc + 7, 12).Trim
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 7, 7).Trim(""""c))
                Dim myBal As Double = 0
                If msgSrng.Contains("Your new balance ") Then
                    ' "balance of product(s) eTopUp:" is 29 characters, which matches the offset
                    ' used on the next line.
                    myLoc = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    myBal = GetNumberFromString(msgSrng.Substring(myLoc + 29, msgSrng.Length - 29 - myLoc).Trim(""""c))
                    lblBalanceM.Text = myBal
                End If
                AddImpSms(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If
            If msgSrng.Contains("Recharging of product(s)") Then
                myLoc = msgSrng.IndexOf("to ")
                Dim mynum As String = msgSrng.Substring(myLoc + 3, 12).Trim
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 7, 7).Trim(""""c))
                Dim myBal As Double = 0
                If msgSrng.Contains("Your new balance ") Then
                    myLoc = msgSrng.IndexOf("is EGP eTopUp:")
                    myBal = GetNumberFromString(msgSrng.Substring(myLoc + 14, msgSrng.Length - 14 - myLoc).Trim(""""c))
                    lblBalanceM.Text = myBal
                End If
                AddSmsRep(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If
            If msgSrng.Contains("Transfer request of product(s)") Then
                ' The request text carries no number, so a fixed placeholder of 0000 and the
                ' category 11 are passed to AddSmsRep.
                Dim mynum As String = "0000"
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 7, 7).Trim(""""c))
                Dim myBal As Double = 0
                If msgSrng.Contains("Your new balance ") Then
                    myLoc = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    myBal = GetNumberFromString(msgSrng.Substring(myLoc + 29, msgSrng.Length - 29 - myLoc).Trim(""""c))
                    lblBalanceM.Text = myBal
                End If
                AddSmsRep(mynum, msgSentT, msgSrng, myVal, 11, msgSentD)
                GoTo GOTO2
            End If
            If msgSrng.Contains("Your balance for the product") Then
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myBal As Double = 0
                ' The balance-only reply records nothing. It just applies the lower-only update to
                ' lblBalanceM using the text after "eTopUp:".
                myBal = Val(GetNumberFromString(msgSrng.Substring(myLoc + 7, msgSrng.Length - 7 - myLoc).Trim(""""c)))
                If (myBal) < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = myBal
                GoTo GOTO2
            End If
            ' When chkMsgCode reports the body as encoded, StrToByteArray turns it into bytes,
            ' which are decoded as big-endian UTF-16. All the Arabic checks below therefore
            ' compare against decoded text.
            If chkMsgCode(msgSrng) = True Then
                myArr = StrToByteArray(msgSrng)
                msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(myArr)
            End If
            If msgSrng.Contains("لشحن") Then
                myLoc = msgSrng.IndexOf("للرقم")
                ' The offset 6 passes the 5-letter marker plus a space before taking 11
                ' characters. The record is added only if the marker really exists, because a -1
                ' index would still produce a substring.
                Dim mynum As String = msgSrng.Substring(myLoc + 6, 11).Trim
                myLoc = msgSrng.IndexOf("لشحن")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 4, 7).Trim(""""c))
                If mynum.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then AddSmsRep(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If
            If msgSrng.Contains("تم شحن") Then
                myLoc = msgSrng.IndexOf("للرقم ")
                Dim mynum As String = msgSrng.Substring(myLoc + 6, 11).Trim
                myLoc = msgSrng.IndexOf("شحن")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 3, 7).Trim(""""c))
                Dim myBal As Double
                myLoc = msgSrng.IndexOf("رصيدك الجديد")
                ' The offset 12 is the length of the new-balance phrase. The length minus 13 drops
                ' the final character of the body before number parsing.
                myBal = GetNumberFromString(msgSrng.Substring(myLoc + 12, msgSrng.Length - 13 - myLoc).Trim(""""c))
                If (myBal) < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = myBal
                If mynum.Length >= 11 AndAlso msgSrng.Contains("للرقم ") Then AddSmsRep(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If

            ' An Arabic receipt reply is routed to AddImpSms. Its amount is read from the 7
            ' characters after "eTopUp:", and its number from 12 characters after the marker.
            If msgSrng.Contains("تم استقبال مبيعات بمبل") Then
                myLoc = msgSrng.IndexOf("رقم ")
                Dim mynum As String = msgSrng.Substring(myLoc + 4, 12).Trim
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 7, 7).Trim(""""c))

                AddImpSms(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If
            If msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then
                myLoc = msgSrng.IndexOf("لرقم ")
                Dim mynum As String = msgSrng.Substring(myLoc + 5, 12).Trim
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 7, 8).Trim(""""c))

                AddSmsRep(mynum, msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If


            ' Arabic error replies are handled like the English ones, except they are recorded
            ' with 0 in the fifth argument instead of 1.
            If msgSrng.Contains("تحويل غير سليمة") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                GoTo GOTO2
            End If
            If msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                GoTo GOTO2
            End If
            ' The check for the longer phrase must come before the shorter "رصيدك الجديد" test
            ' below, which would otherwise catch this text too. Its balance is read from a fixed
            ' 8-character window.
            If msgSrng.Contains("رصيدك الجديد هو") Then
                myLoc = msgSrng.IndexOf("الجديد هو ")
                Dim myBal As Double
                myBal = GetNumberFromString(msgSrng.Substring(myLoc + 10, 8).Trim(""""c))
                If (myBal) < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = myBal
                GoTo GOTO2
            End If
            If msgSrng.Contains("رصيدك الجديد") Then
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myBal As Double
                myBal = Val(GetNumberFromString(msgSrng.Substring(myLoc + 7, msgSrng.Length - 8 - myLoc).Trim(""""c)))
                If (myBal) < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = myBal
                GoTo GOTO2
            End If
            If msgSrng.Contains("رصيدك للمنتج") Then
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myBal As Double
                myBal = Val(GetNumberFromString(msgSrng.Substring(myLoc + 7, msgSrng.Length - 7 - myLoc).Trim(""""c)))
                If (myBal) < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = myBal
                GoTo GOTO2
            End If
            If msgSrng.Contains("طلب تحويل للمنتج") Then
                myLoc = msgSrng.IndexOf("eTopUp:")
                Dim myVal As Double = GetNumberFromString(msgSrng.Substring(myLoc + 7, 8).Trim(""""c))
                AddSmsRep("000000", msgSentT, msgSrng, myVal, 1, msgSentD)
                GoTo GOTO2
            End If

' Every branch ends here. GoTo -1 clears the active exception so the GOTO2 handler can catch a
' failure again on the next slot.
GOTO2:
            On Error GoTo -1
            Application.DoEvents()
        Next xx
        On Error Resume Next
        ' Only slots whose reply was complete are deleted, in the order they were read, with a 200
        ' ms pause between commands.
        For i = 0 To myCounter - 1
            SPM.WriteLine("AT+CMGD=" & times(i).ToString & "" & Chr(13))
            Threading.Thread.Sleep(200)
            Application.DoEvents()
        Next i
    End Sub
    ''' <summary>
    ''' Parses one "+CMGL:" entry produced by the SPV listing methods and fills the shared msg
    ''' fields. It deletes the message by its index on SPV, then matches the body to update
    ''' lblBalanceV and record it. It returns False for a short or unparsable entry, and True
    ''' otherwise, including for bodies that match nothing.
    ''' </summary>
    Private Function ExtractMsgV(ByVal Msgstr As String) As Boolean
        On Error Resume Next
        Dim myLoc As Integer
        Dim myst As String
        Dim MyStrx As String
        msgIndex = 0 : msgStat = "" : msgSentNum = "" : msgSentD = "" : msgSentT = "" : msgSrng = ""
        myst = Msgstr
        If Msgstr.Length <= 6 Then Return False
        ' "+CMGL:" is 6 characters. The first field after it is the storage index used later by
        ' AT+CMGD.
        myst = myst.Substring(6, myst.Length - 6)
        myLoc = myst.IndexOf(",")
        MyStrx = myst.Substring(0, myLoc)
        msgIndex = Val(MyStrx.Trim)

        myst = myst.Substring(myLoc + 1, myst.Length - myLoc - 1)
        myLoc = myst.IndexOf(",")
        msgStat = myst.Substring(0, myLoc).Trim(""""c).Trim
        myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
        myLoc = myst.IndexOf(",")
        msgSentNum = myst.Substring(0, myLoc).Trim(""""c).Trim
        myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
        myLoc = myst.IndexOf(",")
        myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
        myLoc = myst.IndexOf(",")
        msgSentD = myst.Substring(0, myLoc).Trim(""""c).Trim
        myst = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc)
        myLoc = myst.IndexOf(vbCrLf)
        msgSentT = myst.Substring(0, myLoc).Trim(""""c).Trim
        ' Only the first body line is kept. Any later lines after a CRLF are cut off before
        ' matching.
        msgSrng = myst.Substring(myLoc + 1, myst.Length - 1 - myLoc).Trim(""""c).Trim(vbCr).Trim
        myLoc = msgSrng.IndexOf(vbCrLf)
        If myLoc >= 0 Then
            msgSrng = msgSrng.Substring(0, myLoc).Trim(""""c).Trim.Trim(""""c).Trim(vbCr).Trim
        End If
        ' Under Resume Next a failed Substring leaves Err set. Returning here means a malformed
        ' entry is neither deleted nor recorded.
        If Err.Number <> 0 Then Return False
        On Error GoTo BadMsg
        ' The message is deleted before its body is examined, so a body that later fails still
        ' will not be read again. ReadExisting afterwards drains the modem's reply.
        SPV.WriteLine("AT+CMGD=" & msgIndex.ToString & "" & Chr(13))
        Threading.Thread.Sleep(100)
        Dim musStr As String
        musStr = SPV.ReadExisting


        ' This comparison runs on the still-encoded body, before the chkMsgCode decoding step. A
        ' match only writes a fixed notice to txtInfo.
        If msgSrng.Contains("0627064806340643002006390644064900200627064406270646062A064706270621002000300020064A0631062C06490020062706440634062D0646002E") Then
            txtInfo.Text = "رصيدكم الحالى للشحن على الطاير قد اوشك على الانتهاء 0 يرجى الشحن." & vbCrLf & txtInfo.Text
            Return True
        End If
        If chkMsgCode(msgSrng) = True Then
            Dim myArr() As Byte
            myArr = StrToByteArray(msgSrng)
            msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(myArr)

        End If

        ' The tag is matched with an uppercase P here, unlike the "eTopUp:" used in the Mobinil
        ' parser. The balance is the number after its 7 characters, and it is applied with the
        ' lower-only rule to lblBalanceV.
        If msgSrng.Contains("eTopUP:") Then
            myLoc = msgSrng.IndexOf("eTopUP:")
            Dim myval As Double
            myval = GetNumberFromString(msgSrng.Substring(myLoc + 7, msgSrng.Length - myLoc - 7).Trim(""""c))

            If Val(lblBalanceV.Text) > (myval) Or Val(lblBalanceV.Text) <= 0 Then lblBalanceV.Text = myval
            AddSmsRep("0000", msgSentT, msgSrng, 0, 2, msgSentD)
            System.Windows.Forms.Application.DoEvents()
            Return True
        End If
        ' VB's Or and And do not short-circuit, so all three Contains calls run. Either
        ' destination phrase must appear together with the value marker.
        If (msgSrng.Contains("جنيه الى رقم") Or msgSrng.Contains("ج الى رقم")) And msgSrng.Contains("قيمة ") Then
            myLoc = msgSrng.IndexOf("الى رقم")
            ' The number window is 13 characters after the 7-character marker, trimmed. The record
            ' is added only when at least 11 characters remain.
            Dim mynum As String = msgSrng.Substring(myLoc + 7, 13).Trim
            myLoc = msgSrng.IndexOf("الآن")
            Dim myval As Double
            myval = GetNumberFromString(msgSrng.Substring(myLoc + 4, msgSrng.Length - myLoc - 4).Trim(""""c))
            If Val(lblBalanceV.Text) > (myval) Or Val(lblBalanceV.Text) <= 0 Then lblBalanceV.Text = myval
            myLoc = msgSrng.IndexOf("قيمة")
            ' The charged amount is read from 8 characters after the 4-letter value marker. The
            ' balance is read separately, from everything after "الآن".
            Dim myrng As Double = GetNumberFromString(msgSrng.Substring(myLoc + 4, 8).Trim(""""c))

            If mynum.Length >= 11 Then AddSmsRep(mynum, msgSentT, msgSrng, myrng, 2, msgSentD)

            Return True
        End If
        If msgSrng.Contains("صيدك للشحن عالطائر هو") Then
            myLoc = msgSrng.IndexOf("عالطائر هو")
            Dim myval As Double
            myval = GetNumberFromString(msgSrng.Substring(myLoc + 11, msgSrng.Length - myLoc - 11).Trim(""""c))
            If Val(lblBalanceV.Text) > (myval) Or Val(lblBalanceV.Text) <= 0 Then lblBalanceV.Text = myval
            System.Windows.Forms.Application.DoEvents()
            Return True
        End If
        If msgSrng.Contains("الجديد لخدمة الشحن عالطاير") Then
            myLoc = msgSrng.IndexOf("عالطاير ")
            Dim myval As Double
            myval = GetNumberFromString(msgSrng.Substring(myLoc + 8, msgSrng.Length - myLoc - 8).Trim(""""c))
            If Val(lblBalanceV.Text) > (myval) Or Val(lblBalanceV.Text) <= 0 Then lblBalanceV.Text = myval
            System.Windows.Forms.Application.DoEvents()
            Return True
        End If

        ' Incoming credit is recognised by three phrases together. It is recorded with AddImpSms,
        ' and the sender number is read from 13 characters after " ج من" (5 characters).
        If msgSrng.Contains("صيدك الآن") And msgSrng.Contains("قيمة ") And msgSrng.Contains(" ج من") Then

            myLoc = msgSrng.IndexOf(" ج من")
            Dim mynum As String = msgSrng.Substring(myLoc + 5, 13).Trim
            myLoc = msgSrng.IndexOf("الآن")
            Dim myval As Double
            myval = GetNumberFromString(msgSrng.Substring(myLoc + 4, msgSrng.Length - myLoc - 4).Trim(""""c))
            If Val(lblBalanceV.Text) > (myval) Or Val(lblBalanceV.Text) <= 0 Then lblBalanceV.Text = myval

            myLoc = msgSrng.IndexOf("قيمة")
            Dim myrng As Double = GetNumberFromString(msgSrng.Substring(myLoc + 4, 7).Trim(""""c))

            If mynum.Length >= 11 Then AddImpSms(mynum, msgSentT, msgSrng, myrng, 2, msgSentD)

            Return True
        End If

        ' Unrecognised bodies still return True, because they have already been deleted above.
        Return True
BadMsg:
        Return False
    End Function

    ''' <summary>
    ''' Writes a progress line with the current minute to txtInfo. It then reads the SIM store, and
    ''' also reads the phone store if chkReadME was set, which can happen during that SIM pass.
    ''' </summary>
    Private Sub ReadSMSVoda()
        On Error Resume Next
        txtInfo.Text = " جارى معالجة رسائل فودافون د " & Minute(Now).ToString & vbCrLf & txtInfo.Text
        System.Windows.Forms.Application.DoEvents()

        ReadSMSSMVoda()
        If chkReadME.Checked = True Then
            ReadSMSMEVoda()
        End If


    End Sub

    ''' <summary>
    ''' Lists all messages in phone memory (ME) on SPV and passes each entry to ExtractMsgV. The
    ''' steps are the same as ReadSMSSMVoda, but with a shorter 2-second wait.
    ''' </summary>
    Private Sub ReadSMSMEVoda()
        On Error Resume Next
        Dim myArrC(100) As String
        Dim i As Integer = 0
        Dim l As Integer = 0
        Dim myLen As Integer = 0
        Dim myArrCc As Integer = -1
        System.Windows.Forms.Application.DoEvents()
        ' Text mode is selected first, because ExtractMsgV parses text-mode headers. The reply to
        ' these setup commands is read and discarded so it does not mix with the listing.
        SPV.WriteLine("AT+CMGF=1" & "" & Chr(13)) : Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CNMI=1,1,0,0,0" & "" & Chr(13)) : Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CPMS=""ME""" & "" & Chr(13)) : Threading.Thread.Sleep(150)
        Dim myStr As String, myStrx As String
        myStr = SPV.ReadExisting
        SPV.WriteLine("AT+CMGl=""ALL""" & "" & Chr(13))
        ' The whole listing is taken from a single ReadExisting after a fixed wait. Entries
        ' arriving later than that are not seen in this pass.
        Threading.Thread.Sleep(2000)
        myStr = SPV.ReadExisting
        System.Windows.Forms.Application.DoEvents()
        ' The buffer is split at each "+CMGL:". Each entry runs up to the next marker.
        i = myStr.IndexOf("+CMGL:", 0)
        While i <> -1
            l = myStr.IndexOf("+CMGL:", i + 1)
            If l = -1 Then
                ' For the last entry, the final five characters of the buffer are dropped, which
                ' removes the tail of the closing OK status text.
                myLen = myStr.Length - i - 5
            Else
                myLen = l - i
            End If
            myArrCc += 1
            ' The array starts with 101 slots. Beyond that it grows by one element per extra
            ' entry.
            If myArrCc > myArrC.GetUpperBound(0) Then ReDim Preserve myArrC(myArrCc)
            myArrC(myArrCc) = myStr.Substring(i, myLen).Trim(vbCr).Trim
            If l = -1 Then
                Exit While
            Else
                i = l
            End If
        End While
        If myArrCc >= 0 Then
            For i = 0 To myArrCc
                ExtractMsgV(myArrC(i))
                System.Windows.Forms.Application.DoEvents()
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Lists all messages on the SIM (SM) over SPV with a 5-second wait, and splits the buffer into
    ''' "+CMGL:" entries the same way as ReadSMSMEVoda. Each entry goes to ExtractMsgV, which
    ''' deletes it once parsed.
    ''' </summary>
    Private Sub ReadSMSSMVoda()
        On Error Resume Next

        Dim myArrC(100) As String
        Dim i As Integer = 0
        Dim l As Integer = 0
        Dim myLen As Integer = 0
        Dim myArrCc As Integer = -1
        System.Windows.Forms.Application.DoEvents()
        SPV.WriteLine("AT+CMGF=1" & "" & Chr(13)) : Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CNMI=1,1,0,0,0" & "" & Chr(13)) : Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CPMS=""SM""" & "" & Chr(13)) : Threading.Thread.Sleep(150)
        Dim myStr As String, myStrx As String
        myStr = SPV.ReadExisting
        SPV.WriteLine("AT+CMGl=""ALL""" & "" & Chr(13))
        Threading.Thread.Sleep(5000)
        myStr = SPV.ReadExisting
        System.Windows.Forms.Application.DoEvents()
        ' If the listing buffer shows a new-message notice for phone memory, chkReadME is turned
        ' on. ReadSMSVoda then also reads the ME store right after this method returns.
        If myStr.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True
        i = myStr.IndexOf("+CMGL:", 0)
        While i <> -1
            l = myStr.IndexOf("+CMGL:", i + 1)
            If l = -1 Then
                myLen = myStr.Length - i - 5
            Else
                myLen = l - i
            End If
            myArrCc += 1
            If myArrCc > myArrC.GetUpperBound(0) Then ReDim Preserve myArrC(myArrCc)
            myArrC(myArrCc) = myStr.Substring(i, myLen).Trim(vbCr).Trim
            If l = -1 Then
                Exit While
            Else
                i = l
            End If
        End While
        ' Entries are processed in listing order. myArrCc stays at -1 when no "+CMGL:" marker was
        ' found, so nothing runs.
        If myArrCc >= 0 Then
            For i = 0 To myArrCc
                ExtractMsgV(myArrC(i))
                System.Windows.Forms.Application.DoEvents()
            Next i
        End If
    End Sub
End Class
