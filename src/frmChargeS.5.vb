Imports System.Data.SqlClient
Imports System.Management
Imports System.IO.Ports
Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    '####################################################################################################
    Private Sub ReadSMSSM30Mobinil()
        On Error Resume Next
        Dim Cpa(0 To 100) As String
        Dim p, mp, mx, tq As Integer
        Dim bf As String
        ' This array holds the indices of slots that returned a complete message, so they can be
        ' deleted after the scan. The scan visits 30 slots (29 down to 0) and adds at most one
        ' index each, so mgArrY never passes 30 and the 41-element array is enough.
        Dim mgArr(40) As Integer
        Dim mgArrY As Integer
        mgArrY = 0
        p = 0
        mx = 0
        tq = -1
        bf = ""
        OldNumber1 = ""
        OldNumber2 = ""
        Application.DoEvents()
        ' Slots are read one at a time from 29 down to 0. The msg* form fields are cleared first,
        ' so a message whose parse stops part way cannot carry over values from the previous slot.
        For mp = 29 To 0 Step -1
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""

            bf = ""
            ' AT+CMGR reads the message stored at the given index. bf is reset so each slot's
            ' reply is judged on its own.
            SPM.WriteLine("AT+CMGR=" & mp.ToString() & vbCr)

            Dim ST As Integer
            ' The loop polls up to 31 times at 300 ms, about 9.3 seconds per slot at most,
            ' appending whatever the port has delivered. DoEvents keeps the form responsive while
            ' waiting.
            For ST = 0 To 30
                System.Threading.Thread.Sleep(300)
                bf &= SPM.ReadExisting
                ' An unsolicited +CMTI notice for "ME" storage, mixed into this reply, ticks
                ' chkReadME to record that a message arrived in that storage.
                If bf.Contains("+CMTI: ""ME"",") Then
                    chkReadME.Checked = True
                End If
                ' A complete reply is the +CMGR header plus a blank line before OK. This test must
                ' come before the bare OK test below, because a complete reply also contains CRLF
                ' OK. A slot is queued for deletion only here, before parsing, so a message that
                ' fails to parse is still deleted.
                If bf.Contains("+CMGR:") AndAlso bf.Contains(vbCrLf & vbCrLf & "OK") Then
                    mgArr(mgArrY) = mp
                    mgArrY += 1
                    GoTo ExtractMsg
                End If
                ' OK without a complete +CMGR reply means the slot is empty. After 31 polls with
                ' neither, the slot is also skipped and never deleted.
                If bf.Contains(vbCrLf & "OK") Then
                    GoTo Extractend
                End If
                Application.DoEvents()
            Next
            GoTo Extractend

ExtractMsg:
            Dim ff As String
            Dim ff2 As Integer
            ' From here, a Substring call given a -1 index (a missing comma or phrase) jumps
            ' straight to Extractend. This skips the rest of the message but not its deletion.
            On Error GoTo Extractend
            ff = bf
            If bf.Length > 6 Then
                ' The header after "+CMGR:" is split on commas into status, sender, a skipped
                ' third field and the date; the time runs to the end of the line. For "REC
                ' READ","12345",,"D","T" the fields become REC READ, 12345, (empty, skipped), D
                ' and T, with quotes and spaces trimmed.
                ff2 = ff.IndexOf("+CMGR:")
                ff = ff.Substring(ff2 + 6, ff.Length - ff2 - 6)

                ff2 = ff.IndexOf(",")
                msgStat = ff.Substring(0, ff2).Trim(Chr(34)).Trim

                ff = ff.Substring(ff2 + 1, ff.Length - ff2 - 1)
                ff2 = ff.IndexOf(",")
                msgSentNum = ff.Substring(0, ff2).Trim(Chr(34)).Trim

                ff = ff.Substring(ff2 + 1, ff.Length - ff2 - 1)
                ff2 = ff.IndexOf(",")

                ff = ff.Substring(ff2 + 1, ff.Length - ff2 - 1)
                ff2 = ff.IndexOf(",")

                msgSentD = ff.Substring(0, ff2).Trim(Chr(34)).Trim


                ff = ff.Substring(ff2 + 1, ff.Length - ff2 - 1)
                ff2 = ff.IndexOf(vbCrLf)
                msgSentT = ff.Substring(0, ff2).Trim(Chr(34)).Trim

                ' ff2 + 1 skips only the CR of the line break. The body then runs to the blank
                ' line before OK, and the trims strip quotes, the leftover LF and a trailing CR.
                ff = ff.Substring(ff2 + 1, ff.Length - ff2 - 1)
                ff2 = ff.IndexOf(vbCrLf & vbCrLf & "OK")
                msgSrng = ff.Substring(0, ff2).Trim(Chr(34)).Trim.Trim(Chr(13)).Trim

                ' Bodies are classified by the first phrase they contain, in this order. The first
                ' two English texts are counted as errors in lblSmsCE, prepended to txtInfo and
                ' logged under the number 000000 with zero amount.
                If msgSrng.Contains("Your request cannot be processed at this time") Then
                    txtInfo.Text = msgSrng & vbCr & vbLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                ElseIf msgSrng.Contains("2071:Invalid") Then
                    txtInfo.Text = msgSrng & vbCr & vbLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                ElseIf msgSrng.Contains("210:Transaction number") Then
                    ' The recipient is the 11 characters after "L.E to " (7 characters). When that
                    ' phrase is absent, bx is -1 and the number is taken instead from after "To
                    ' recharge " (12 characters).
                    Dim bx As Integer
                    bx = msgSrng.IndexOf("L.E to ")
                    Dim vR As String
                    vR = msgSrng.Substring(bx + 7, 11).Trim
                    If bx < 0 Then vR = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                    Dim Am, BL As Double
                    ' The amount is the six characters after "to recharge" (11 characters), or
                    ' after "L.E " when that phrase is missing. For example, "to recharge 25.00"
                    ' passes " 25.00" to GetNumberFromString.
                    bx = msgSrng.IndexOf("to recharge")
                    Am = GetNumberFromString(msgSrng.Substring(bx + 11, 6).Trim(Chr(34)))
                    If bx < 0 Then Am = GetNumberFromString(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 6).Trim(Chr(34)))
                    BL = 0
                    If msgSrng.Contains("Your new balance is") Then
                        bx = msgSrng.IndexOf("balance is")
                        Dim vR2 As String
                        vR2 = msgSrng.Substring(bx + 11, msgSrng.Length - 11 - bx).Trim(Chr(34))
                        BL = GetNumberFromString(vR2)
                        ' This balance rule is used throughout: lblBalanceM is replaced only by a
                        ' lower value, or when it shows zero, a negative or non-numeric text (Val
                        ' gives 0). With the label at 150, a parsed 120 replaces it and 180 is
                        ' ignored.
                        If BL < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = BL
                        End If
                    End If
                    ' Only a recipient of at least 11 characters is logged; a shorter slice means
                    ' the body ended before the expected position.
                    If vR.Length >= 11 Then
                        AddSmsRep(vR, msgSentT, msgSrng, Am, 1, msgSentD)
                    End If
                ElseIf msgSrng.Contains("Recharging of EGP") Then

                    Dim bx As Integer
                    ' OrdinalIgnoreCase matches the first "to" in any letter case, and the 12
                    ' characters after it are taken as the recipient. The amount is the six
                    ' characters after "of EGP".
                    bx = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)

                    Dim vR As String
                    vR = msgSrng.Substring(bx + 2, 12).Trim
                    Dim Am, BL As Double
                    bx = msgSrng.IndexOf("of EGP")
                    Am = GetNumberFromString(msgSrng.Substring(bx + 6, 6).Trim(Chr(34)))
                    BL = 0

                    If msgSrng.Contains("Your new balance is") Then
                        bx = msgSrng.IndexOf("balance is EGP")
                        Dim vR2 As String
                        ' 14 is the length of "balance is EGP", so the slice starts right after
                        ' that phrase and runs to the end of the body.
                        vR2 = msgSrng.Substring(bx + 14, msgSrng.Length - 14 - bx).Trim(Chr(34))
                        BL = GetNumberFromString(vR2)
                        If BL < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = BL
                        End If
                    End If
                    If vR.Length >= 11 Then
                        AddSmsRep(vR, msgSentT, msgSrng, Am, 1, msgSentD)
                    End If
                ElseIf msgSrng.Contains("8115:Transfer of product") Then
                    Dim bx As Integer
                    ' The 12 characters after "done by" (7 characters) are the recorded number.
                    ' This record goes to AddImpSms instead of AddSmsRep, and the reported balance
                    ' overwrites lblBalanceM without the lower-value check.
                    bx = msgSrng.IndexOf("done by")
                    Dim vR As String
                    vR = msgSrng.Substring(bx + 7, 12).Trim
                    Dim Am, BL As Double
                    bx = msgSrng.IndexOf("eTopUp:")
                    Am = GetNumberFromString(msgSrng.Substring(bx + 7, 7).Trim(Chr(34)))
                    BL = 0

                    If msgSrng.Contains("Your new balance ") Then
                        bx = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        Dim vR2 As String
                        ' 29 is the length of "balance of product(s) eTopUp:", so vR2 is
                        ' everything after that phrase.
                        vR2 = msgSrng.Substring(bx + 29, msgSrng.Length - 29 - bx).Trim(Chr(34))
                        BL = GetNumberFromString(vR2)
                        lblBalanceM.Text = BL
                    End If
                    AddImpSms(vR, msgSentT, msgSrng, Am, 1, msgSentD)
                ElseIf msgSrng.Contains("Recharging of product(s)") Then
                    Dim bx As Integer
                    bx = msgSrng.IndexOf("to ")
                    Dim vR As String
                    vR = msgSrng.Substring(bx + 3, 12).Trim
                    Dim Am, BL As Double
                    bx = msgSrng.IndexOf("eTopUp:")
                    Am = GetNumberFromString(msgSrng.Substring(bx + 7, 7).Trim(Chr(34)))
                    BL = 0

                    If msgSrng.Contains("Your new balance ") Then
                        bx = msgSrng.IndexOf("is EGP eTopUp:")
                        Dim vR2 As String
                        vR2 = msgSrng.Substring(bx + 14, msgSrng.Length - 14 - bx).Trim(Chr(34))
                        BL = GetNumberFromString(vR2)
                        lblBalanceM.Text = BL
                    End If
                    AddSmsRep(vR, msgSentT, msgSrng, Am, 1, msgSentD)
                ElseIf msgSrng.Contains("Transfer request of product(s)") Then
                    Dim bx As Integer
                    Dim vR As String
                    ' No number is parsed here; the record is logged under "0000" with 11 as the
                    ' fifth AddSmsRep argument instead of 1.
                    vR = "0000"

                    Dim Am, BL As Double
                    bx = msgSrng.IndexOf("eTopUp:")
                    Am = GetNumberFromString(msgSrng.Substring(bx + 7, 7).Trim(Chr(34)))
                    BL = 0

                    If msgSrng.Contains("Your new balance ") Then
                        bx = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        Dim vR2 As String
                        vR2 = msgSrng.Substring(bx + 29, msgSrng.Length - 29 - bx).Trim(Chr(34))
                        BL = GetNumberFromString(vR2)
                        lblBalanceM.Text = BL
                    End If
                    AddSmsRep(vR, msgSentT, msgSrng, Am, 11, msgSentD)

                ElseIf msgSrng.Contains("Your balance for the product") Then
                    Dim bx As Integer
                    Dim BL As Double
                    bx = msgSrng.IndexOf("eTopUp:")
                    ' This is a balance-only message: nothing is logged, and lblBalanceM can only
                    ' drop or be set from zero.
                    BL = Val(GetNumberFromString(msgSrng.Substring(bx + 7, msgSrng.Length - 7 - bx).Trim(Chr(34))))
                    If BL < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = BL
                    End If
                Else
                    ' Any other body may be hex text. When chkMsgCode accepts it, the bytes from
                    ' StrToByteArray are decoded as big-endian UTF-16 so the Arabic phrases below
                    ' can match.
                    If chkMsgCode(msgSrng) Then
                        Dim bArray As Byte()
                        bArray = StrToByteArray(msgSrng)
                        msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(bArray)
                    End If

                    ' This block and the next leave via GoTo Extractend once the number is long
                    ' enough, so the later Arabic branches are skipped. A number shorter than 11
                    ' characters falls through to the checks below.
                    If msgSrng.Contains("لشحن") Then
                        Dim bx As Integer
                        bx = msgSrng.IndexOf("للرقم")
                        Dim vR As String
                        vR = msgSrng.Substring(bx + 6, 11).Trim
                        Dim Am As Double
                        bx = msgSrng.IndexOf("لشحن")
                        Am = GetNumberFromString(msgSrng.Substring(bx + 4, 7).Trim(Chr(34)))
                        If Not vR.Length < 11 AndAlso msgSrng.Contains("للرقم") Then
                            AddSmsRep(vR, msgSentT, msgSrng, Am, 1, msgSentD)
                            GoTo Extractend
                        End If
                    End If

                    If msgSrng.Contains("تم شحن") Then
                        Dim bx As Integer
                        bx = msgSrng.IndexOf("للرقم ")
                        Dim vR As String
                        vR = msgSrng.Substring(bx + 6, 11).Trim
                        Dim Am, BL As Double
                        bx = msgSrng.IndexOf("شحن")
                        Am = GetNumberFromString(msgSrng.Substring(bx + 3, 7).Trim(Chr(34)))

                        bx = msgSrng.IndexOf("رصيدك الجديد")
                        ' This slice stops one character before the end of the body (Length - 13 -
                        ' bx after a 12-character phrase), unlike most other balance slices.
                        BL = GetNumberFromString(msgSrng.Substring(bx + 12, msgSrng.Length - 13 - bx).Trim(Chr(34)))
                        If BL < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = BL
                        End If
                        If Not vR.Length < 11 Then
                            If msgSrng.Contains("للرقم ") Then AddSmsRep(vR, msgSentT, msgSrng, Am, 1, msgSentD)
                            GoTo Extractend
                        End If
                    End If

                    ' From here at most one branch runs per message. Receipts go to AddImpSms, and
                    ' the two Arabic error texts are counted and logged with 0 rather than 1 as
                    ' the fifth argument.
                    If msgSrng.Contains("تم استقبال مبيعات بمبل") Then
                        Dim bx As Integer
                        bx = msgSrng.IndexOf("رقم ")
                        Dim vR As String
                        vR = msgSrng.Substring(bx + 4, 12).Trim
                        Dim Am As Double
                        bx = msgSrng.IndexOf("eTopUp:")
                        Am = GetNumberFromString(msgSrng.Substring(bx + 7, 7).Trim(Chr(34)))
                        AddImpSms(vR, msgSentT, msgSrng, Am, 1, msgSentD)

                    ElseIf msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then
                        Dim bx As Integer
                        bx = msgSrng.IndexOf("لرقم ")
                        Dim vR As String
                        vR = msgSrng.Substring(bx + 5, 12).Trim
                        Dim Am As Double
                        bx = msgSrng.IndexOf("eTopUp:")
                        Am = GetNumberFromString(msgSrng.Substring(bx + 7, 8).Trim(Chr(34)))
                        AddSmsRep(vR, msgSentT, msgSrng, Am, 1, msgSentD)

                    ElseIf msgSrng.Contains("تحويل غير سليمة") Then
                        txtInfo.Text = msgSrng & vbCr & vbLf & txtInfo.Text
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                    ElseIf msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then
                        txtInfo.Text = msgSrng & vbCr & vbLf & txtInfo.Text
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                    ElseIf msgSrng.Contains("رصيدك الجديد هو") Then
                        Dim bx As Integer
                        ' This branch must stay ahead of the next one: its phrase contains the
                        ' shorter phrase tested next, so reversing them would send these bodies to
                        ' the eTopUp: slice.
                        bx = msgSrng.IndexOf("الجديد هو ")
                        Dim BL As Double
                        BL = GetNumberFromString(msgSrng.Substring(bx + 10, 8).Trim(Chr(34)))
                        If BL < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = BL
                        End If
                    ElseIf msgSrng.Contains("رصيدك الجديد") Then
                        Dim bx As Integer
                        Dim BL As Double
                        bx = msgSrng.IndexOf("eTopUp:")
                        ' The slice ends one character short of the body end (Length - 8 - bx
                        ' after the 7-character marker).
                        BL = Val(GetNumberFromString(msgSrng.Substring(bx + 7, msgSrng.Length - 8 - bx).Trim(Chr(34))))

                        If BL < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = BL
                        End If
                    ElseIf msgSrng.Contains("رصيدك للمنتج") Then
                        Dim bx As Integer
                        Dim BL As Double
                        bx = msgSrng.IndexOf("eTopUp:")
                        BL = Val(GetNumberFromString(msgSrng.Substring(bx + 7, msgSrng.Length - 7 - bx).Trim(Chr(34))))

                        If BL < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = BL
                        End If
                    ElseIf msgSrng.Contains("طلب تحويل للمنتج") Then
                        Dim bx As Integer
                        bx = msgSrng.IndexOf("eTopUp:")
                        Dim Am As Double
                        ' The amount is the 8 characters after "eTopUp:", and the record is logged
                        ' under 000000.
                        Am = GetNumberFromString(msgSrng.Substring(bx + 7, 8).Trim(Chr(34)))
                        AddSmsRep("000000", msgSentT, msgSrng, Am, 1, msgSentD)
                    End If
                End If
            End If
Extractend:
            ' This clears the active error so the Extractend handler can catch an error again in
            ' the next slot. Without it, a second failing slot would raise an unhandled error.
            On Error GoTo -1
            Application.DoEvents()
        Next
        On Error Resume Next
        ' Deletes, with AT+CMGD, only the slots recorded in mgArr, 200 ms apart, after all reading
        ' is done. Replies to the deletes are not read here.
        For mp = 0 To mgArrY - 1
            SPM.WriteLine("AT+CMGD=" & mgArr(mp).ToString() & vbCr)
            System.Threading.Thread.Sleep(200)
            Application.DoEvents()
        Next
    End Sub
    '####################################################################################################
    '####################################################################################################
    Private Function ExtractMsgV(ByVal Msgstr As String) As Boolean
        ' Parses one +CMGL list entry. Under Resume Next a failed Substring only sets Err, and the
        ' Err.Number test below then returns False before anything is deleted.
        On Error Resume Next
        Dim bf As String
        Dim ff2 As Integer
        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""
        bf = Msgstr


        If Msgstr.Length > 6 Then
            ' Skips the six characters of "+CMGL:". Unlike a +CMGR reply, a list entry starts with
            ' the storage index, read into msgIndex, followed by status, sender, a skipped field,
            ' date and time.
            bf = bf.Substring(6, bf.Length - 6)
            ff2 = bf.IndexOf(",")
            Dim d As String
            d = bf.Substring(0, ff2)
            msgIndex = Val(d.Trim)

            bf = bf.Substring(ff2 + 1, bf.Length - ff2 - 1)
            ff2 = bf.IndexOf(",")
            msgStat = bf.Substring(0, ff2).Trim(Chr(34)).Trim

            bf = bf.Substring(ff2 + 1, bf.Length - ff2 - 1)
            ff2 = bf.IndexOf(",")
            msgSentNum = bf.Substring(0, ff2).Trim(Chr(34)).Trim

            bf = bf.Substring(ff2 + 1, bf.Length - ff2 - 1)
            ff2 = bf.IndexOf(",")

            bf = bf.Substring(ff2 + 1, bf.Length - ff2 - 1)
            ff2 = bf.IndexOf(",")

            msgSentD = bf.Substring(0, ff2).Trim(Chr(34)).Trim


            bf = bf.Substring(ff2 + 1, bf.Length - ff2 - 1)
            ff2 = bf.IndexOf(vbCrLf)
            msgSentT = bf.Substring(0, ff2).Trim(Chr(34)).Trim

            ' The body is cut at its first CRLF, so only the first line of a multi-line body is
            ' classified.
            bf = bf.Substring(ff2 + 1, bf.Length - ff2 - 1)
            msgSrng = bf.Trim(Chr(34)).Trim.Trim(Chr(13)).Trim

            ff2 = msgSrng.IndexOf(vbCrLf)
            If Not ff2 < 0 Then
                msgSrng = msgSrng.Substring(0, ff2).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim.Trim(Chr(13)).Trim
            End If
            If Err.Number <> 0 Then Return False
            ' Past this point any error returns False via BadMsg. The message is deleted from the
            ' modem before its text is classified, so unrecognised bodies are removed too and
            ' still return True.
            On Error GoTo BadMsg
            SPV.WriteLine("AT+CMGD=" & msgIndex.ToString() & vbCr)
            System.Threading.Thread.Sleep(100)
            Dim bf2 As String
            bf2 = SPV.ReadExisting

            ' This is compared in its raw hex form, before chkMsgCode conversion. A match only
            ' prepends a fixed Arabic notice to txtInfo and logs nothing.
            If msgSrng.Contains("0627064806340643002006390644064900200627064406270646062A064706270621002000300020064A0631062C06490020062706440634062D0646002E") Then
                txtInfo.Text = "رصيدكم الحالى للشحن على الطاير قد اوشك على الانتهاء" & " 0 " & "يرجى الشحن." & vbCrLf & txtInfo.Text
                Return True
            End If

            If chkMsgCode(msgSrng) Then
                Dim bArray As Byte()
                bArray = StrToByteArray(msgSrng)
                msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(bArray)
            End If


            ' Contains is case-sensitive, so only the exact marker "eTopUP:" matches. lblBalanceV
            ' follows the same lower-or-unset rule as lblBalanceM: a label at 300 with a parsed
            ' 250 becomes 250. The message is logged as "0000" with amount 0 and 2 as the fifth
            ' argument.
            If msgSrng.Contains("eTopUP:") Then
                Dim bx As Integer, Am, BL As Double, VR As String

                bx = msgSrng.IndexOf("eTopUP:")
                BL = GetNumberFromString(msgSrng.Substring(bx + 7, msgSrng.Length - bx - 7).Trim(Chr(34)))

                If Val(lblBalanceV.Text) > BL Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = BL
                End If

                AddSmsRep("0000", msgSentT, msgSrng, 0, 2, msgSentD)

                Application.DoEvents()
                Return True
            ElseIf (msgSrng.Contains("جنيه الى رقم") Or msgSrng.Contains("ج الى رقم")) And msgSrng.Contains("قيمة ") Then
                Dim bx As Integer, Am, BL As Double, VR As String

                bx = msgSrng.IndexOf("الى رقم")
                ' The recipient is the 13 characters after the 7-character phrase, trimmed. The
                ' balance is everything after "الآن", and the amount is the 8 characters after
                ' "قيمة".
                VR = msgSrng.Substring(bx + 7, 13).Trim
                bx = msgSrng.IndexOf("الآن")
                BL = GetNumberFromString(msgSrng.Substring(bx + 4, msgSrng.Length - bx - 4).Trim(Chr(34)))

                If Val(lblBalanceV.Text) > BL Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = BL
                End If

                bx = msgSrng.IndexOf("قيمة")
                Am = GetNumberFromString(msgSrng.Substring(bx + 4, 8).Trim(Chr(34)))

                If Not VR.Length < 11 Then
                    AddSmsRep(VR, msgSentT, msgSrng, Am, 2, msgSentD)
                End If
                Return True
            ElseIf msgSrng.Contains("صيدك للشحن عالطائر هو") Then

                Dim bx As Integer, BL As Double

                bx = msgSrng.IndexOf("عالطائر هو")
                ' 11 skips the 10-character phrase "عالطائر هو" plus the space after it.
                BL = GetNumberFromString(msgSrng.Substring(bx + 11, msgSrng.Length - bx - 11).Trim(Chr(34)))

                If Val(lblBalanceV.Text) > BL Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = BL
                End If
                Application.DoEvents()
                Return True
            ElseIf msgSrng.Contains("الجديد لخدمة الشحن عالطاير") Then
                Dim bx As Integer, BL As Double

                ' 8 is the length of "عالطاير " including its trailing space.
                bx = msgSrng.IndexOf("عالطاير ")
                BL = GetNumberFromString(msgSrng.Substring(bx + 8, msgSrng.Length - bx - 8).Trim(Chr(34)))

                If Val(lblBalanceV.Text) > BL Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = BL
                End If
                Application.DoEvents()
                Return True
            ElseIf msgSrng.Contains("صيدك الآن") And msgSrng.Contains("قيمة ") And msgSrng.Contains(" ج من") Then
                Dim bx As Integer, Am, BL As Double, VR As String

                ' The number follows " ج من" (5 characters) and is recorded through AddImpSms with
                ' 2 as the fifth argument. The amount is the 7 characters after "قيمة".
                bx = msgSrng.IndexOf(" ج من")
                VR = msgSrng.Substring(bx + 5, 13).Trim
                bx = msgSrng.IndexOf("الآن")
                BL = GetNumberFromString(msgSrng.Substring(bx + 4, msgSrng.Length - bx - 4).Trim(Chr(34)))

                If Val(lblBalanceV.Text) > BL Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = BL
                End If

                bx = msgSrng.IndexOf("قيمة")
                Am = GetNumberFromString(msgSrng.Substring(bx + 4, 7).Trim(Chr(34)))

                If Not VR.Length < 11 Then
                    AddImpSms(VR, msgSentT, msgSrng, Am, 2, msgSentD)
                End If
                Return True
            End If
            ' Any other parsed body still returns True. False comes only from entries of 6
            ' characters or fewer, or from a parse or delete error.
            Return True
        Else
            Return False
        End If
BadMsg:
        Return False
    End Function

    Private Sub ReadSMSVoda()
        On Error Resume Next
        ' Prepends a status line carrying the current minute. SM storage is always read first,
        ' because that read may tick chkReadME, which gates the ME read.
        txtInfo.Text = " جارى معالجة رسائل فودافون د " & Minute(Now()).ToString & vbCr & vbLf & txtInfo.Text
        Application.DoEvents()
        ReadSMSSMVoda()
        If chkReadME.Checked Then
            ReadSMSMEVoda()
        End If
    End Sub

    Private Sub ReadSMSMEVoda()
        On Error Resume Next

        Dim Cpa(0 To 100) As String
        Dim p, mp, mx, tq As Integer
        mx = 0
        tq = -1
        Application.DoEvents()
        ' Sets text mode (AT+CMGF=1), new-message indication (AT+CNMI) and ME storage (AT+CPMS)
        ' with short pauses. The ReadExisting at 499 discards those replies so they do not mix
        ' into the listing.
        SPV.WriteLine("AT+CMGF=1" & vbCr)
        System.Threading.Thread.Sleep(100)

        SPV.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)

        System.Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CPMS=""ME""" & vbCr)
        System.Threading.Thread.Sleep(150)
        Dim bf As String = SPV.ReadExisting

        ' AT+CMGL="ALL" lists every stored message. Only what arrives within the 2-second wait is
        ' parsed; anything later stays in the port buffer.
        SPV.WriteLine("AT+CMGl=""ALL""" & vbCr)
        System.Threading.Thread.Sleep(2000)
        bf = SPV.ReadExisting

        Application.DoEvents()
        ' Splits the listing at each "+CMGL:", and an entry runs to the next marker: markers at 2
        ' and 80 give a 78-character entry from position 2. The last entry stops five characters
        ' before the buffer end, which drops the closing OK result.
        p = bf.IndexOf("+CMGL:", 0)
        Do While Not p = -1
            Dim i As Integer

            mp = bf.IndexOf("+CMGL:", p + 1)
            If mp = -1 Then
                i = bf.Length - p - 5
            Else
                i = mp - p
            End If
            tq += 1
            ' Cpa starts with 101 slots; a 102nd entry (tq = 101) grows it by one with ReDim
            ' Preserve.
            If tq > Cpa.GetUpperBound(0) Then ReDim Preserve Cpa(tq)
            Cpa(tq) = bf.Substring(p, i).Trim(Chr(13)).Trim
            If mp = -1 Then
                Exit Do
            End If

            p = mp
        Loop
        ' tq stays -1 when no "+CMGL:" was found, and then nothing is parsed.
        If tq < 0 Then
            Exit Sub
        End If

Extract:
        Dim bx As Integer
        ' Each entry is parsed and deleted by ExtractMsgV, and its Boolean result is ignored.
        For bx = 0 To tq
            ExtractMsgV(Cpa(bx))
            Application.DoEvents()
        Next
    End Sub
    '################################################################################################''



    Private Sub ReadSMSSMVoda()
        ' Follows the same steps as ReadSMSMEVoda, but on SM storage, with a 5-second wait for the
        ' listing and a check for a +CMTI notice.
        On Error Resume Next
        Dim Cpa(0 To 100) As String
        Dim p, mp, mx, tq As Integer
        mx = 0
        tq = -1
        Application.DoEvents()
        SPV.WriteLine("AT+CMGF=1" & vbCr)
        System.Threading.Thread.Sleep(100)

        SPV.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)

        System.Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CPMS=""SM""" & vbCr)
        System.Threading.Thread.Sleep(150)
        Dim bf As String = SPV.ReadExisting

        SPV.WriteLine("AT+CMGl=""ALL""" & vbCr)
        System.Threading.Thread.Sleep(5000)
        bf = SPV.ReadExisting

        Application.DoEvents()
        ' Ticking chkReadME makes ReadSMSVoda follow this read with ReadSMSMEVoda.
        If bf.Contains("+CMTI: ""ME"",") Then
            chkReadME.Checked = True
        End If

        p = bf.IndexOf("+CMGL:", 0)
        Do While Not p = -1
            Dim i As Integer

            mp = bf.IndexOf("+CMGL:", p + 1)
            If mp = -1 Then
                i = bf.Length - p - 5
            Else
                i = mp - p
            End If
            tq += 1
            If tq > Cpa.GetUpperBound(0) Then ReDim Preserve Cpa(tq)
            Cpa(tq) = bf.Substring(p, i).Trim(Chr(13)).Trim
            If mp = -1 Then
                Exit Do
            End If

            p = mp
        Loop
        If tq < 0 Then
            Exit Sub
        End If

Extract:
        Dim bx As Integer
        For bx = 0 To tq
            ExtractMsgV(Cpa(bx))
            Application.DoEvents()
        Next
    End Sub

End Class
