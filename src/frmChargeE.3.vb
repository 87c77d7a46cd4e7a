' Reads text-mode SMS messages from a modem on the SPM serial port and turns operator replies into
' recharge records, failure counts and balance updates on the form. ReadSMSMobinil writes a status
' line, calls ReadSMSSMMobinil, and calls ReadSMSMEMobinil when chkReadME is checked.
' ReadSMSMEMobinil selects the ME store, lists every message, splits the reply at each "+CMGL:"
' header and passes each piece to ExtractMsgM. ExtractMsgM fills the shared msg fields from the
' header, then tests the first body line against a fixed sequence of English and then Arabic
' phrases, so the first phrase that matches decides how the message is handled.
Imports System.IO.Ports
Imports System.Threading
Imports Microsoft.Win32
Imports System.Management
Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses one modem reply holding a single message and routes it by the operator phrases it
    ''' contains. It returns False for input of 6 characters or fewer, and when an error stops the
    ''' body matching (the rest of that message is then skipped). Any other input returns True, even
    ''' when no pattern matches and nothing is recorded.
    ''' </summary>
    Private Function ExtractMsgM(ByVal Msgstr As String) As Boolean
        ' In the header cut, a Substring that runs out of range skips only that statement. Later
        ' steps then work on whatever values the fields were left with. Once the body is matched,
        ' an error skips the rest of the message (BadMsg returns False).
        On Error Resume Next
        ' The shared fields are cleared on every call, so a header cut that fails under Resume
        ' Next leaves them empty instead of holding the previous message's values.
        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""

        If Msgstr.Length > 6 Then
            'example +CMGR: "REC UNREAD","<sender>",,"08/10/14,01:02:31+00",145,4,0,0,"<centre>",145,15

            Dim lastbf As Integer = Msgstr.IndexOf("+CMGR:")
            Dim isList As Boolean = lastbf < 0
            If isList Then lastbf = Msgstr.IndexOf("+CMGL:")
            Dim ReadyStr As String = Msgstr.Substring(lastbf + 6, Msgstr.Length - lastbf - 6) 'CUT +CMGR: From SMS
            If isList AndAlso lastbf >= 0 Then ReadyStr = ReadyStr.Substring(ReadyStr.IndexOf(",") + 1) 'CUT Index
            lastbf = ReadyStr.IndexOf(",")
            msgStat = ReadyStr.Substring(0, lastbf).Trim(Chr(34)).Trim 'CUT Status

            ReadyStr = ReadyStr.Substring(lastbf + 1, ReadyStr.Length - lastbf - 1)
            lastbf = ReadyStr.IndexOf(",")
            msgSentNum = ReadyStr.Substring(0, lastbf).Trim(Chr(34)).Trim 'CUT Sent Number

            ReadyStr = ReadyStr.Substring(lastbf + 1, ReadyStr.Length - lastbf - 1)
            lastbf = ReadyStr.IndexOf(",")
            ReadyStr = ReadyStr.Substring(lastbf + 1, ReadyStr.Length - lastbf - 1) 'CUT Unknown Info

            lastbf = ReadyStr.IndexOf(",")
            msgSentD = ReadyStr.Substring(0, lastbf).Trim(Chr(34)).Trim 'CUT Sent Date
            ReadyStr = ReadyStr.Substring(lastbf + 1, ReadyStr.Length - lastbf - 1)
            ' The time runs to the end of the header line. For a list entry that ends with the
            ' date, as in "08/10/14,01:02:31+00", the time is 01:02:31+00. Any later fields on
            ' that line stay attached to it.
            lastbf = ReadyStr.IndexOf(vbNewLine)

            msgSentT = ReadyStr.Substring(0, lastbf).Trim(Chr(34)).Trim 'CUT Sent Time
            ReadyStr = ReadyStr.Substring(lastbf + 1, ReadyStr.Length - lastbf - 1)
            ' The body ends at the blank line before the final OK, or at the end when there is none.
            lastbf = ReadyStr.IndexOf(vbNewLine & vbNewLine & "OK")
            If lastbf < 0 Then lastbf = ReadyStr.Length

            msgSrng = ReadyStr.Substring(0, lastbf).Trim(Chr(34)).Trim(Chr(13)).Trim 'CUT Sent Srng
            lastbf = msgSrng.IndexOf(vbNewLine)
            ' Only the first line of the body is kept for matching.
            If lastbf >= 0 Then msgSrng = msgSrng.Substring(0, lastbf).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim.Trim(Chr(13)).Trim
            On Error GoTo BadMsg

            If msgSrng.Contains("Your request cannot be processed at this time") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                ' lblSmsCE counts failure replies. Each failure is also recorded under the
                ' placeholder number "000000" with an amount of 0.
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                Return True
            End If

            If msgSrng.Contains("2071:Invalid") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                Return True
            End If

            If msgSrng.Contains("210:Transaction number") Then
                'Example "210:Transaction number 1549380 done succesfully at 08/10/14 02:06:46. To recharge <number> with n7. L.E 5. Your new balance is 17082. Orange Customer Care"
                lastbf = msgSrng.IndexOf("L.E to ")
                ' The offset of 7 is the length of "L.E to ". The next 11 characters are taken as
                ' the number; a reply without "L.E to" is read as "To recharge <number> ... L.E <amount>".
                Dim mbrStr As String = msgSrng.Substring(lastbf + 7, 11).Trim
                If lastbf < 0 Then mbrStr = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                lastbf = msgSrng.IndexOf("to recharge")

                Dim CSLE As Double = Val(msgSrng.Substring(lastbf + 11, 4).Trim(Chr(34)))
                If lastbf < 0 Then CSLE = Val(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 4).Trim(Chr(34)))
                Dim BLLE As Double = 0

                If msgSrng.Contains("Your new balance is") Then
                    lastbf = msgSrng.IndexOf("balance is")
                    ' The offset of 11 skips "balance is " with its trailing space. In the
                    ' example, Val reads "17082. Orange Customer Care" as 17082.
                    BLLE = Val(msgSrng.Substring(lastbf + 11, msgSrng.Length - 11 - lastbf).Trim(Chr(34)))
                    ' The displayed balance is only lowered, unless the label holds zero, a
                    ' negative value or text that Val reads as 0.
                    If BLLE < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = BLLE
                End If

                ' The record is written only when the trimmed number keeps at least 11 characters.
                If mbrStr.Length >= 11 Then AddSmsRep(mbrStr, msgSentT, msgSrng, CSLE, BLLE, msgSentD)
                Return True
            End If

            If msgSrng.Contains("Recharging of EGP") Then
                'Example "... To <number> of EGP 5.00. Your new balance is EGP 853.07. Orange Customer Care"
                lastbf = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                Dim mbrStr As String = msgSrng.Substring(lastbf + 2, 12).Trim
                lastbf = msgSrng.IndexOf("of EGP")

                ' The 6 characters after "of EGP" (" 5.00." in the example) go to
                ' GetNumberFromString.
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 6, 6).Trim(Chr(34)))
                Dim BLLE As Double = 0

                If msgSrng.Contains("Your new balance is") Then
                    lastbf = msgSrng.IndexOf("balance is EGP")
                    BLLE = GetNumberFromString(msgSrng.Substring(lastbf + 14, msgSrng.Length - 14 - lastbf).Trim(Chr(34)))
                    If BLLE < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = BLLE
                End If

                ' Unlike the 210 branch, the fifth argument here is the constant 1 rather than the
                ' parsed balance.
                If mbrStr.Length >= 11 Then AddSmsRep(mbrStr, msgSentT, msgSrng, CSLE, 1, msgSentD)
                Return True
            End If

            If msgSrng.Contains("8115:Transfer of product") Then
                lastbf = msgSrng.IndexOf("done by")
                ' The 7 skips "done by". Transfers of this kind are recorded through AddImpSms,
                ' not AddSmsRep.
                Dim mbrStr As String = msgSrng.Substring(lastbf + 7, 12).Trim 'Get Mbr From Srng
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 7, 7).Trim(Chr(34)))
                Dim BLLE As Double = 0
                If msgSrng.Contains("Your new balance ") Then
                    lastbf = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    ' The 29 is the length of "balance of product(s) eTopUp:". In this branch the
                    ' label is set without the lower-only rule.
                    BLLE = GetNumberFromString(msgSrng.Substring(lastbf + 29, msgSrng.Length - 29 - lastbf).Trim(Chr(34)))
                    lblBalanceM.Text = BLLE
                End If
                AddImpSms(mbrStr, msgSentT, msgSrng, CSLE, 1, msgSentD)
                Return True
            End If

            If msgSrng.Contains("Recharging of product(s)") Then
                lastbf = msgSrng.IndexOf("to ")
                Dim mbrStr As String = msgSrng.Substring(lastbf + 3, 12).Trim 'Get Mbr From Srng
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 7, 7).Trim(Chr(34)))
                Dim BLLE As Double = 0
                If msgSrng.Contains("Your new balance ") Then
                    lastbf = msgSrng.IndexOf("is EGP eTopUp:")
                    ' The 14 is the length of "is EGP eTopUp:".
                    BLLE = GetNumberFromString(msgSrng.Substring(lastbf + 14, msgSrng.Length - 14 - lastbf).Trim(Chr(34)))
                    lblBalanceM.Text = BLLE
                End If
                AddSmsRep(mbrStr, msgSentT, msgSrng, CSLE, 1, msgSentD)
                Return True
            End If

            If msgSrng.Contains("Transfer request of product(s)") Then
                ' This reply carries no number, so "0000" is recorded with 11 as the fifth
                ' argument.
                Dim mbrStr As String = "0000"
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 7, 7).Trim(Chr(34)))
                Dim BLLE As Double = 0
                If msgSrng.Contains("Your new balance ") Then
                    lastbf = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    BLLE = GetNumberFromString(msgSrng.Substring(lastbf + 29, msgSrng.Length - 29 - lastbf).Trim(Chr(34)))
                    lblBalanceM.Text = BLLE
                End If
                AddSmsRep(mbrStr, msgSentT, msgSrng, CSLE, 11, msgSentD)
                Return True
            End If
            ' Every English phrase above is tested against the raw body. When chkMsgCode accepts
            ' it, the body is turned into bytes by StrToByteArray and decoded as big-endian
            ' UTF-16, and only then are the Arabic phrases below tested.
            If chkMsgCode(msgSrng) Then
                Dim ByteArrayMsg() As Byte = StrToByteArray(msgSrng)
                msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(ByteArrayMsg)
            End If

            If msgSrng.Contains("لشحن") Then
                lastbf = msgSrng.IndexOf("للرقم")
                ' The offset of 6 is the phrase's 5 characters plus the space after it.
                Dim mbrStr As String = msgSrng.Substring(lastbf + 6, 11).Trim
                lastbf = msgSrng.IndexOf("لشحن")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 4, 7).Trim(Chr(34)))
                ' When the number is too short or the phrase after it is absent, nothing is
                ' recorded and matching goes on to the next phrases.
                If mbrStr.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then AddSmsRep(mbrStr, msgSentT, msgSrng, CSLE, 1, msgSentD) : Return True
            End If


            If msgSrng.Contains("تم شحن") Then
                lastbf = msgSrng.IndexOf("للرقم ")
                Dim mbrStr As String = msgSrng.Substring(lastbf + 6, 11).Trim
                lastbf = msgSrng.IndexOf("شحن")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 3, 7).Trim(Chr(34)))
                lastbf = msgSrng.IndexOf("رصيدك الجديد")
                ' Subtracting 13 rather than 12 leaves the last character of the body out of the
                ' balance text.
                Dim BLLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 12, msgSrng.Length - 13 - lastbf).Trim(Chr(34)))


                If BLLE < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = BLLE

                If mbrStr.Length >= 11 Then AddSmsRep(mbrStr, msgSentT, msgSrng, CSLE, 1, msgSentD) : Return True
            End If


            If msgSrng.Contains("تم استقبال مبيعات بمبل") Then
                lastbf = msgSrng.IndexOf("رقم ")
                Dim mbrStr As String = msgSrng.Substring(lastbf + 4, 12).Trim
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 7, 7).Trim(Chr(34)))
                ' Like the 8115 branch, this one records through AddImpSms.
                AddImpSms(mbrStr, msgSentT, msgSrng, CSLE, 1, msgSentD)
                Return True
            End If

            If msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then
                lastbf = msgSrng.IndexOf("لرقم ")
                Dim mbrStr As String = msgSrng.Substring(lastbf + 5, 12).Trim
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 7, 8).Trim(Chr(34)))
                AddSmsRep(mbrStr, msgSentT, msgSrng, CSLE, 1, msgSentD)
                Return True
            End If

            If msgSrng.Contains("تحويل غير سليمة") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                ' The Arabic failure replies pass 0 as the fifth argument, where the English ones
                ' pass 1.
                AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                Return True
            End If

            If msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                Return True
            End If

            If msgSrng.Contains("رصيدك الجديد هو") Then
                lastbf = msgSrng.IndexOf("الجديد هو ")
                Dim BLLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 10, 8).Trim(Chr(34)))
                If BLLE < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = BLLE
                Return True
            End If

            If msgSrng.Contains("رصيدك الجديد") Then
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim BLLE As Double = Val(GetNumberFromString(msgSrng.Substring(lastbf + 7, msgSrng.Length - 8 - lastbf).Trim(Chr(34))))
                If BLLE < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = BLLE
                Return True
            End If

            If msgSrng.Contains("رصيدك للمنتج") Then
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim BLLE As Double = Val(GetNumberFromString(msgSrng.Substring(lastbf + 7, msgSrng.Length - 7 - lastbf).Trim(Chr(34))))
                If BLLE < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then lblBalanceM.Text = BLLE
                Return True
            End If

            If msgSrng.Contains("طلب تحويل للمنتج") Then
                lastbf = msgSrng.IndexOf("eTopUp:")
                Dim CSLE As Double = GetNumberFromString(msgSrng.Substring(lastbf + 7, 8).Trim(Chr(34)))
                AddSmsRep("000000", msgSentT, msgSrng, CSLE, 1, msgSentD)
                Return True
            End If
            ' A message that matches no phrase records nothing but still returns True.
            Application.DoEvents()
            Return True
        Else
            Return False
        End If
BadMsg:
        Return False
    End Function


    Private Sub ReadSMSMobinil()
        ' The status line is prepended to txtInfo with the current minute.
        txtInfo.Text = " جارى معالجة رسائل موبينيل د " & Now.Minute.ToString & vbCrLf & txtInfo.Text
        Application.DoEvents()
        ' The SM store is always processed. The ME store is processed after it, and only when
        ' chkReadME is checked.
        ReadSMSSMMobinil()
        If chkReadME.Checked Then ReadSMSMEMobinil()
    End Sub

    Private Sub ReadSMSMEMobinil()
        ' A failed write, read or cut skips only that statement, so a port error leaves redmsg
        ' empty and no message is parsed.
        On Error Resume Next
        ' Indexes 0 to 100 give room for 101 messages. The array is grown for any further one.
        Dim RedArray(100) As String
        Dim MstartPoint As Integer = 0
        Dim NstartPoint As Integer = 0
        Dim MsgLng As Integer = 0
        Dim indx As Integer = -1

        Application.DoEvents()

        ' Text mode is set before listing so the replies carry the "+CMGL:" headers that the split
        ' below looks for.
        SPM.WriteLine("AT+CMGF=1" & Chr(13))
        Thread.Sleep(100)
        SPM.WriteLine("AT+CNMI=1,1,0,0,0" & Chr(13))
        Thread.Sleep(100)
        SPM.WriteLine("AT+CPMS=" & Chr(34) & "ME" & Chr(34) & Chr(13))
        Thread.Sleep(150)
        ' This read empties the replies to the setup commands so they do not mix into the list
        ' reply.
        Dim redmsg As String = SPM.ReadExisting
        SPM.WriteLine("AT+CMGl=" & Chr(34) & "ALL" & Chr(34) & Chr(13))
        ' Only what has arrived within 2 seconds is parsed. Anything later stays in the port
        ' buffer for the next read.
        Thread.Sleep(2000)
        redmsg = SPM.ReadExisting

        Application.DoEvents()

        MstartPoint = redmsg.IndexOf("+CMGL:", 0)
        While True
            If MstartPoint = -1 Then Exit While
            NstartPoint = redmsg.IndexOf("+CMGL:", MstartPoint + 1)
            ' A message runs to the next header. The last one stops five characters before the end
            ' of the reply, and ExtractMsgM falls back to its end when no closing OK is found.
            If NstartPoint = -1 Then MsgLng = redmsg.Length - MstartPoint - 5 Else MsgLng = NstartPoint - MstartPoint
            indx += 1
            ' The array grows by one slot for each message beyond index 100.
            If indx > RedArray.GetUpperBound(0) Then ReDim Preserve RedArray(indx)
            RedArray(indx) = redmsg.Substring(MstartPoint, MsgLng).Trim(Chr(13)).Trim
            If NstartPoint = -1 Then Exit While
            MstartPoint = NstartPoint
        End While

        If indx >= 0 Then
            For loopx As Integer = 0 To indx
                ' The return value is ignored and the messages are not deleted, so they are listed
                ' again on the next read.
                ExtractMsgM(RedArray(loopx))
                Application.DoEvents()
            Next
        End If

    End Sub

End Class
