Imports System.Threading

Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads SIM slots 29 down to 0 one at a time over SPM with AT+CMGR. Each message body is
    ''' classified by the marker text it contains, and transfers, errors and balances are recorded.
    ''' Only after the whole scan are the slots that returned a full message deleted, so each slot
    ''' number stays stable while it is being read.
    ''' </summary>
    Private Sub ReadSMSSM30Mobinil()
        On Error Resume Next
        Dim msgIC(100) As String
        Dim mi As Integer = 0
        Dim ms As Integer = 0
        Dim me2 As Integer = 0
        Dim msgCount As Integer = -1
        Dim Rdr As String
        Dim i, x As Integer
        Dim dt As String
        Dim ByteMsg() As Byte
        Dim number As Double
        Dim Ball As Double
        Dim msgN As String
        Dim IndexArr(40) As Integer
        Dim IndexArrCount As Integer = 0

        Rdr = ""

        OldNumber1 = ""
        OldNumber2 = ""

        Application.DoEvents()

        For x = 29 To 0 Step -1

            ' The shared message fields are cleared on every pass, so a slot that fails to parse
            ' cannot carry the previous slot's sender, date or text forward.
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""


            SPM.WriteLine("AT+CMGR=" + x.ToString + vbCr)
            Rdr = ""

            ' Polls the reply up to 31 times, 300 ms apart, giving each slot about 9.3 seconds.
            ' Text accumulates in Rdr because a reply can arrive in pieces.
            For i = 0 To 30

                Thread.Sleep(300)

                Rdr &= SPM.ReadExisting

                ' A new-message notice for phone storage can arrive mixed into any reply. Seeing
                ' it ticks chkReadME, which ReadSMSVoda checks before scanning phone storage.
                If Rdr.Contains("+CMTI: ""ME"",") Then
                    chkReadME.Checked = True
                End If

                ' A full message reply also contains CRLF followed by OK, so this test must come
                ' before the bare-OK test below; otherwise every stored message would be taken for
                ' an empty slot. The slot is recorded before parsing, so it is deleted later even
                ' if its text matches nothing or fails to parse.
                If Rdr.Contains("+CMGR:") AndAlso Rdr.Contains(vbCrLf & vbCrLf & "OK") Then
                    IndexArr.SetValue(x, IndexArrCount)
                    IndexArrCount += 1
                    Exit For
                End If

                ' OK with no +CMGR header means the slot is empty, and the slot is skipped without
                ' being recorded.
                If Rdr.Contains(vbCrLf & "OK") Then
                    GoTo NextMsg
                End If

                Application.DoEvents()

            Next

            ' When the poll loop runs out, i ends at 31, which marks a timeout; the slot is
            ' skipped and not recorded.
            If i > 30 Then GoTo NextMsg

            ' From here, any exception while slicing the reply jumps straight to NextMsg and
            ' abandons only this slot.
            On Error GoTo NextMsg
            dt = Rdr


            If Rdr.Length > 6 Then


                ' Header fields are cut off in order at each comma: status, sender, one skipped
                ' field, then the date up to the next comma and the time up to the line break. A
                ' timestamp of the form "A,B" therefore splits at its own comma, with A going to
                ' msgSentD and B to msgSentT.
                Dim pp As Integer = dt.IndexOf("+CMGR:")

                dt = dt.Substring(pp + 6, dt.Length - pp - 6)

                pp = dt.IndexOf(",")
                msgStat = dt.Substring(0, pp).Trim("""").Trim
                dt = dt.Substring(pp + 1, dt.Length - pp - 1)

                pp = dt.IndexOf(",")
                msgSentNum = dt.Substring(0, pp).Trim("""").Trim
                dt = dt.Substring(pp + 1, dt.Length - pp - 1)

                pp = dt.IndexOf(",")
                dt = dt.Substring(pp + 1, dt.Length - pp - 1)

                pp = dt.IndexOf(",")
                msgSentD = dt.Substring(0, pp).Trim("""").Trim
                dt = dt.Substring(pp + 1, dt.Length - pp - 1)

                pp = dt.IndexOf(vbCrLf)
                msgSentT = dt.Substring(0, pp).Trim("""").Trim
                dt = dt.Substring(pp + 1, dt.Length - pp - 1)

                ' The body runs from after the header line to the blank line before the final OK,
                ' with surrounding quotes, carriage returns and spaces trimmed.
                pp = dt.IndexOf(vbCrLf & vbCrLf & "OK")
                msgSrng = dt.Substring(0, pp).Trim("""").Trim(vbCr).Trim

                ' Error replies are shown at the top of txtInfo, counted in lblSmsCE, and logged
                ' with the placeholder number "000000" and amount 0.
                If msgSrng.Contains("Your request cannot be processed at this time") Then
                    txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, TransType.eCharge, msgSentD)
                    GoTo NextMsg
                End If

                If msgSrng.Contains("2071:Invalid") Then
                    txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, TransType.eCharge, msgSentD)
                    GoTo NextMsg
                End If

                ' Offsets equal the marker lengths. "L.E to " is 7 characters, so the 11
                ' characters after it are taken as the number. "to recharge" is 11 characters, so
                ' the 6 after it hold the amount. When a marker is missing (pp is -1), the
                ' alternative marker is used.
                If msgSrng.Contains("210:Transaction number") Then
                    pp = msgSrng.IndexOf("L.E to ")
                    msgN = msgSrng.Substring(pp + 7, 11).Trim
                    If pp < 0 Then msgN = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                    pp = msgSrng.IndexOf("to recharge")
                    number = GetNumberFromString(msgSrng.Substring(pp + 11, 6).Trim(""""))
                    If pp < 0 Then number = GetNumberFromString(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 6).Trim(""""))

                    Ball = 0

                    If msgSrng.Contains("Your new balance is") Then
                        pp = msgSrng.IndexOf("balance is")
                        ' "balance is" is 10 characters, so pp + 11 also skips the following
                        ' space, and the rest of the body goes to GetNumberFromString.
                        Ball = GetNumberFromString(msgSrng.Substring(pp + 11, msgSrng.Length - 11 - pp).Trim(""""))
                        ' The balance label only moves down unless it is zero, negative or
                        ' non-numeric. With the label at 500, a reported 450 replaces it while 600
                        ' is ignored.
                        If Ball < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = Ball
                        End If
                    End If

                    ' Numbers shorter than 11 characters are not logged, although the balance
                    ' above has already been applied.
                    If msgN.Length < 11 Then GoTo NextMsg
                    AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eCharge, msgSentD)

                    GoTo NextMsg

                End If

                If msgSrng.Contains("Recharging of EGP") Then
                    ' The search for "To" ignores case, so the first "to" or "To" in the body
                    ' marks the start of the 12-character number slice.
                    pp = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                    msgN = msgSrng.Substring(pp + 2, 12).Trim
                    pp = msgSrng.IndexOf("of EGP")
                    number = GetNumberFromString(msgSrng.Substring(pp + 6, 6).Trim(""""))

                    Ball = 0

                    If msgSrng.Contains("Your new balance is") Then
                        pp = msgSrng.IndexOf("balance is EGP")
                        Ball = GetNumberFromString(msgSrng.Substring(pp + 14, msgSrng.Length - 14 - pp).Trim(""""))
                        If Ball < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                            lblBalanceM.Text = Ball
                        End If
                    End If

                    If msgN.Length < 11 Then GoTo NextMsg
                    AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eCharge, msgSentD)

                    GoTo NextMsg
                End If


                ' These messages go to AddImpSms with 1 as its fifth argument rather than to
                ' AddSmsRep. "done by" and "eTopUp:" are both 7 characters, hence the +7 offsets.
                If msgSrng.Contains("8115:Transfer of product") Then
                    pp = msgSrng.IndexOf("done by")
                    msgN = msgSrng.Substring(pp + 7, 12).Trim
                    pp = msgSrng.IndexOf("eTopUp:")
                    number = GetNumberFromString(msgSrng.Substring(pp + 7, 7).Trim(""""))

                    Ball = 0

                    If msgSrng.Contains("Your new balance ") Then
                        ' "balance of product(s) eTopUp:" is 29 characters, so pp + 29 starts
                        ' right after it. Unlike the branches above, this balance overwrites the
                        ' label without the lower-only check.
                        pp = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        Ball = GetNumberFromString(msgSrng.Substring(pp + 29, msgSrng.Length - 29 - pp).Trim(""""))
                        lblBalanceM.Text = Ball
                    End If

                    AddImpSms(msgN, msgSentT, msgSrng, number, 1, msgSentD)

                    GoTo NextMsg
                End If


                If msgSrng.Contains("Recharging of product(s)") Then
                    pp = msgSrng.IndexOf("to ")
                    msgN = msgSrng.Substring(pp + 3, 12).Trim
                    pp = msgSrng.IndexOf("eTopUp:")
                    number = GetNumberFromString(msgSrng.Substring(pp + 7, 7).Trim(""""))

                    Ball = 0

                    If msgSrng.Contains("Your new balance ") Then
                        ' "is EGP eTopUp:" is 14 characters; the label is overwritten directly
                        ' here as well.
                        pp = msgSrng.IndexOf("is EGP eTopUp:")
                        Ball = GetNumberFromString(msgSrng.Substring(pp + 14, msgSrng.Length - 14 - pp).Trim(""""))
                        lblBalanceM.Text = Ball
                    End If

                    AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eCharge, msgSentD)

                    GoTo NextMsg

                End If


                ' No counterpart number is parsed here, so "0000" is logged, and the entry uses
                ' TransType.eChargeRP instead of eCharge.
                If msgSrng.Contains("Transfer request of product(s)") Then
                    msgN = "0000"
                    pp = msgSrng.IndexOf("eTopUp:")
                    number = GetNumberFromString(msgSrng.Substring(pp + 7, 7).Trim(""""))

                    Ball = 0

                    If msgSrng.Contains("Your new balance ") Then
                        pp = msgSrng.IndexOf("balance of product(s) eTopUp:")
                        Ball = GetNumberFromString(msgSrng.Substring(pp + 29, msgSrng.Length - 29 - pp).Trim(""""))

                        lblBalanceM.Text = Ball
                    End If

                    AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eChargeRP, msgSentD)


                    GoTo NextMsg
                End If

                ' A balance report updates the label under the lower-only rule and logs no
                ' transaction.
                If msgSrng.Contains("Your balance for the product") Then
                    pp = msgSrng.IndexOf("eTopUp:")
                    Ball = Val(GetNumberFromString(msgSrng.Substring(pp + 7, msgSrng.Length - 7 - pp).Trim("""")))
                    If Ball < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = Ball
                    End If
                    GoTo NextMsg
                End If


                ' Bodies that publicdic.chkMsgCode accepts are turned into bytes by
                ' publicdic.StrToByteArray and read as big-endian UTF-16. The Arabic markers below
                ' are therefore tested on decoded text, while the English markers above were
                ' tested on the raw text.
                If publicdic.chkMsgCode(msgSrng) Then
                    ByteMsg = publicdic.StrToByteArray(msgSrng)
                    msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(ByteMsg)
                End If


                ' The number is the fixed slice after one marker and the amount the slice after
                ' another. If the number is short or its marker is absent, no GoTo runs and the
                ' body falls through to the later tests.
                If msgSrng.Contains("لشحن") Then
                    pp = msgSrng.IndexOf("للرقم")
                    msgN = msgSrng.Substring(pp + 6, 11).Trim
                    pp = msgSrng.IndexOf("لشحن")
                    number = GetNumberFromString(msgSrng.Substring(pp + 4, 7).Trim(""""))

                    If msgN.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then
                        AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eCharge, msgSentD)

                        GoTo NextMsg
                    End If
                End If

                If msgSrng.Contains("تم شحن") Then
                    pp = msgSrng.IndexOf("للرقم ")
                    msgN = msgSrng.Substring(pp + 6, 11).Trim
                    pp = msgSrng.IndexOf("شحن")
                    number = GetNumberFromString(msgSrng.Substring(pp + 3, 7).Trim(""""))

                    pp = msgSrng.IndexOf("رصيدك الجديد")
                    ' The slice to the end uses length - 13 - pp after a 12-character marker, so
                    ' it leaves out the body's last character.
                    Ball = GetNumberFromString(msgSrng.Substring(pp + 12, msgSrng.Length - 13 - pp).Trim(""""))
                    If Ball < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = Ball
                    End If

                    If msgN.Length >= 11 Then
                        If msgSrng.Contains("للرقم ") Then AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eCharge, msgSentD)

                        GoTo NextMsg
                    End If
                End If


                ' These messages go to AddImpSms, like the English "8115:Transfer of product"
                ' branch.
                If msgSrng.Contains("تم استقبال مبيعات بمبل") Then
                    pp = msgSrng.IndexOf("رقم ")
                    msgN = msgSrng.Substring(pp + 4, 12).Trim
                    pp = msgSrng.IndexOf("eTopUp:")
                    number = GetNumberFromString(msgSrng.Substring(pp + 7, 7).Trim(""""))

                    AddImpSms(msgN, msgSentT, msgSrng, number, 1, msgSentD)


                    GoTo NextMsg
                End If


                If msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then
                    pp = msgSrng.IndexOf("لرقم ")
                    msgN = msgSrng.Substring(pp + 5, 12).Trim
                    pp = msgSrng.IndexOf("eTopUp:")
                    number = GetNumberFromString(msgSrng.Substring(pp + 7, 8).Trim(""""))

                    AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eCharge, msgSentD)
                    GoTo NextMsg
                End If


                ' These two branches are handled like the English error branches (shown, counted,
                ' logged with "000000" and amount 0), except that they are logged as
                ' TransType.e0_NA.
                If msgSrng.Contains("تحويل غير سليمة") Then
                    txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, TransType.e0_NA, msgSentD)


                    GoTo NextMsg
                End If


                If msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then
                    txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, TransType.e0_NA, msgSentD)


                    GoTo NextMsg
                End If

                ' This marker begins with the marker tested in the next branch, so it has to be
                ' checked first. Here the 8 characters after it hold the balance.
                If msgSrng.Contains("رصيدك الجديد هو") Then
                    pp = msgSrng.IndexOf("الجديد هو ")
                    Ball = GetNumberFromString(msgSrng.Substring(pp + 10, 8).Trim(""""))

                    If Ball < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = Ball
                    End If
                    GoTo NextMsg
                End If


                If msgSrng.Contains("رصيدك الجديد") Then
                    pp = msgSrng.IndexOf("eTopUp:")
                    ' As in the earlier Arabic charge branch, the slice stops one character before
                    ' the end.
                    Ball = Val(GetNumberFromString(msgSrng.Substring(pp + 7, msgSrng.Length - 8 - pp).Trim("""")))
                    If Ball < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = Ball
                    End If
                    GoTo NextMsg
                End If


                If msgSrng.Contains("رصيدك للمنتج") Then
                    pp = msgSrng.IndexOf("eTopUp:")
                    Ball = Val(GetNumberFromString(msgSrng.Substring(pp + 7, msgSrng.Length - 7 - pp).Trim("""")))
                    If Ball < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = Ball
                    End If
                    GoTo NextMsg
                End If

                ' Logged with "000000" as the number and the 8-character amount after "eTopUp:".
                If msgSrng.Contains("طلب تحويل للمنتج") Then
                    pp = msgSrng.IndexOf("eTopUp:")
                    number = GetNumberFromString(msgSrng.Substring(pp + 7, 8).Trim(""""))

                    AddSmsRep("000000", msgSentT, msgSrng, number, TransType.eCharge, msgSentD)

                    GoTo NextMsg
                End If

            End If

' Every branch, parse error and timeout lands here.
NextMsg:
            ' Clears the pending error, so an exception in the next pass can again be routed to
            ' NextMsg.
            On Error GoTo -1
            Application.DoEvents()

        Next x
        ' Back to ignoring errors, so a failed write does not stop the remaining deletions.
        On Error Resume Next


        ' At most 30 slots can be recorded, which fits IndexArr's 41 entries. Deletions are sent
        ' 200 ms apart, and their replies are not read.
        For i = 0 To IndexArrCount - 1

            SPM.WriteLine("AT+CMGD=" & IndexArr(i).ToString & vbCr)
            Thread.Sleep(200)
            Application.DoEvents()

        Next

    End Sub


    ''' <summary>
    ''' Parses one "+CMGL:" entry into the shared message fields, deletes that message over SPV once
    ''' the header has parsed without error, then classifies the body. Returns False for input of 6
    ''' characters or fewer, for a header that failed to parse, and for errors after that point.
    ''' Otherwise it returns True, even when no marker matched.
    ''' </summary>
    Private Function ExtractMsgV(ByVal Msgstr As String) As Boolean
        On Error Resume Next

        Dim dt As String
        Dim rr As Boolean
        Dim pp As Integer
        Dim msgN As String
        Dim number, Ball As Double
        Dim ByteMsg() As Byte

        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""


        dt = Msgstr

        If Msgstr.Length > 6 Then

            ' The first 6 characters are "+CMGL:". The index follows up to the first comma and is
            ' read with Val; the remaining fields come in the same order as a +CMGR header.
            dt = dt.Substring(6, dt.Length - 6)

            pp = dt.IndexOf(",")
            Dim s As String = dt.Substring(0, pp)
            msgIndex = CInt(Val(s.Trim))

            dt = dt.Substring(pp + 1, dt.Length - pp - 1)
            pp = dt.IndexOf(",")
            msgStat = dt.Substring(0, pp).Trim("""").Trim

            dt = dt.Substring(pp + 1, dt.Length - pp - 1)
            pp = dt.IndexOf(",")
            msgSentNum = dt.Substring(0, pp).Trim("""").Trim
            dt = dt.Substring(pp + 1, dt.Length - pp - 1)

            pp = dt.IndexOf(",")
            dt = dt.Substring(pp + 1, dt.Length - pp - 1)

            pp = dt.IndexOf(",")
            msgSentD = dt.Substring(0, pp).Trim("""").Trim
            dt = dt.Substring(pp + 1, dt.Length - pp - 1)

            pp = dt.IndexOf(vbCrLf)
            msgSentT = dt.Substring(0, pp).Trim("""").Trim
            dt = dt.Substring(pp + 1, dt.Length - pp - 1)

            ' The body is everything after the header line, cut at its first remaining line break
            ' so only its first line is kept.
            msgSrng = dt.Trim("""").Trim(vbCr).Trim

            pp = msgSrng.IndexOf(vbCrLf)

            If pp >= 0 Then
                msgSrng = msgSrng.Substring(0, pp).Trim("""").Trim.Trim("""").Trim(vbCr).Trim
            End If
            ' Under Resume Next the slicing above never stops, so Err.Number is checked here; a
            ' header that failed to parse leaves the message on the modem.
            If Err.Number <> 0 Then Return False
            On Error GoTo BadMsg
            ' The message is deleted before its body is classified, so a body that matches
            ' nothing, or fails below, is still removed. The reply is read after 100 ms and not
            ' used.
            SPV.WriteLine("AT+CMGD=" & msgIndex.ToString & vbCr)

            Thread.Sleep(100)

            Dim Rdr As String
            Rdr = SPV.ReadExisting


            ' This comparison runs on the raw hex form, before decoding, and shows a fixed notice
            ' instead of parsing the body.
            If msgSrng.Contains("0627064806340643002006390644064900200627064406270646062A064706270621002000300020064A0631062C06490020062706440634062D0646002E") Then
                txtInfo.Text = "رصيدكم الحالى للشحن على الطاير قد اوشك على الانتهاء 0 يرجى الشحن." + vbCrLf + txtInfo.Text
                Return True
            End If

            If publicdic.chkMsgCode(msgSrng) Then
                ByteMsg = publicdic.StrToByteArray(msgSrng)
                msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(ByteMsg)
            End If


            ' Contains is case-sensitive, so "eTopUP:" with a capital P is a different marker from
            ' "eTopUp:". The lower-only balance rule is written here with the comparison reversed.
            If msgSrng.Contains("eTopUP:") Then
                pp = msgSrng.IndexOf("eTopUP:")
                Ball = GetNumberFromString(msgSrng.Substring(pp + 7, msgSrng.Length - pp - 7).Trim(""""))
                If Val(lblBalanceV.Text) > Ball Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = Ball
                End If

                ' Logged with "0000", amount 0 and a literal 2 as the type.
                AddSmsRep("0000", msgSentT, msgSrng, 0, 2, msgSentD)
                Application.DoEvents()

                Return True
            End If


            ' Offsets follow marker lengths. The number marker is 7 characters and the 13
            ' characters after it are trimmed into msgN. The markers before the balance and before
            ' the 8-character amount slice are 4 characters each.
            If (msgSrng.Contains("جنيه الى رقم") Or msgSrng.Contains("ج الى رقم")) And msgSrng.Contains("قيمة ") Then
                pp = msgSrng.IndexOf("الى رقم")
                msgN = msgSrng.Substring(pp + 7, 13).Trim
                pp = msgSrng.IndexOf("الآن")
                Ball = GetNumberFromString(msgSrng.Substring(pp + 4, msgSrng.Length - pp - 4).Trim(""""))

                If Val(lblBalanceV.Text) > Ball Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = Ball
                End If

                pp = msgSrng.IndexOf("قيمة")
                number = GetNumberFromString(msgSrng.Substring(pp + 4, 8).Trim(""""))

                ' The balance is applied even when the number is too short to log.
                If msgN.Length >= 11 Then
                    AddSmsRep(msgN, msgSentT, msgSrng, number, TransType.eTransfare, msgSentD)
                End If


                Return True
            End If


            ' Balance-only report; pp + 11 skips the 10-character marker and the space after it.
            If msgSrng.Contains("صيدك للشحن عالطائر هو") Then
                pp = msgSrng.IndexOf("عالطائر هو")
                Ball = GetNumberFromString(msgSrng.Substring(pp + 11, msgSrng.Length - pp - 11).Trim(""""))
                If Val(lblBalanceV.Text) > Ball Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = Ball
                End If

                Application.DoEvents()

                Return True
            End If


            If msgSrng.Contains("الجديد لخدمة الشحن عالطاير") Then
                pp = msgSrng.IndexOf("عالطاير ")
                ' The 8-character marker already includes its trailing space, so pp + 8 starts at
                ' the balance.
                Ball = GetNumberFromString(msgSrng.Substring(pp + 8, msgSrng.Length - pp - 8).Trim(""""))
                If Val(lblBalanceV.Text) > Ball Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = Ball
                End If

                Application.DoEvents()

                Return True
            End If


            ' The number is taken from the 13 characters after a 5-character marker that starts
            ' with a space, and is logged through AddImpSms with 2 as its fifth argument.
            If msgSrng.Contains("صيدك الآن") And msgSrng.Contains("قيمة ") And msgSrng.Contains(" ج من") Then
                pp = msgSrng.IndexOf(" ج من")
                msgN = msgSrng.Substring(pp + 5, 13).Trim
                pp = msgSrng.IndexOf("الآن")
                Ball = GetNumberFromString(msgSrng.Substring(pp + 4, msgSrng.Length - pp - 4).Trim(""""))

                If Val(lblBalanceV.Text) > Ball Or Val(lblBalanceV.Text) <= 0 Then
                    lblBalanceV.Text = Ball
                End If

                pp = msgSrng.IndexOf("قيمة")
                number = GetNumberFromString(msgSrng.Substring(pp + 4, 7).Trim(""""))

                If msgN.Length >= 11 Then
                    AddImpSms(msgN, msgSentT, msgSrng, number, 2, msgSentD)
                End If


                Return True
            End If


            ' A parsed body that matched no marker still returns True.
            Return True

        End If


        Return False


BadMsg:
        Return False
    End Function


    Private Sub ReadSMSVoda()

        On Error Resume Next

        ' Logs the start with the current minute. SIM storage is read first, then phone storage
        ' only when chkReadME is ticked.
        txtInfo.Text = " جارى معالجة رسائل فودافون د " + Minute(Now).ToString + vbCrLf + txtInfo.Text
        Application.DoEvents()

        ReadSMSSMVoda()

        If chkReadME.Checked Then ReadSMSMEVoda()

    End Sub


    ''' <summary>
    ''' Lists every phone-storage message over SPV and hands each entry to ExtractMsgV, which
    ''' deletes it. The steps match ReadSMSSMVoda except for the storage and a shorter wait.
    ''' </summary>
    Private Sub ReadSMSMEVoda()

        On Error Resume Next

        Dim msgIC(100) As String
        Dim mi As Integer = 0
        Dim ms As Integer = 0
        Dim me2 As Integer = 0
        Dim msgCount As Integer = -1
        Dim Rdr As String


        Application.DoEvents()

        ' Text mode gives the comma-separated headers that ExtractMsgV parses. CNMI makes the
        ' modem report new messages with a storage notice, and CPMS selects the storage that the
        ' list and delete commands then use.
        SPV.WriteLine("AT+CMGF=1" + vbCr)
        Thread.Sleep(100)

        SPV.WriteLine("AT+CNMI=1,1,0,0,0" + vbCr)
        Thread.Sleep(100)

        SPV.WriteLine("AT+CPMS=""ME""" + vbCr)
        Thread.Sleep(150)

        ' This read empties the buffer of setup replies so they do not mix into the list reply.
        Rdr = SPV.ReadExisting

        SPV.WriteLine("AT+CMGl=""ALL""" + vbCr)
        ' The whole list reply is read once after a fixed 2 seconds; anything arriving later is
        ' not parsed.
        Thread.Sleep(2000)

        Rdr = SPV.ReadExisting

        Application.DoEvents()

        ' Splits the reply at each "+CMGL:", and an entry runs to the next marker: markers at 0
        ' and 80 give a first entry of 80 characters. The last entry runs to the end minus 5
        ' characters. For a reply ending in CRLF, "OK", CRLF, that cut plus the trims removes the
        ' terminator.
        mi = Rdr.IndexOf("+CMGL:", 0)

        Do While mi <> -1

            ms = Rdr.IndexOf("+CMGL:", mi + 1)

            If ms = -1 Then
                me2 = Rdr.Length - mi - 5
            Else
                me2 = ms - mi

            End If

            msgCount += 1

            ' msgIC starts with 101 slots and grows by one element at a time beyond that.
            If msgCount > msgIC.GetUpperBound(0) Then ReDim Preserve msgIC(msgCount)
            msgIC(msgCount) = Rdr.Substring(mi, me2).Trim(vbCr).Trim


            If ms = -1 Then Exit Do

            mi = ms

        Loop


        ' msgCount stays -1 when no entry was found.
        If msgCount >= 0 Then

            For x As Integer = 0 To msgCount

                ExtractMsgV(msgIC(x))

                Application.DoEvents()

            Next

        End If

    End Sub


    ''' <summary>
    ''' Same steps as ReadSMSMEVoda but on SIM storage, with a 5-second wait for the list.
    ''' </summary>
    Private Sub ReadSMSSMVoda()

        On Error Resume Next

        Dim msgIC(100) As String
        Dim mi As Integer = 0
        Dim ms As Integer = 0
        Dim me2 As Integer = 0
        Dim msgCount As Integer = -1
        Dim Rdr As String


        Application.DoEvents()

        SPV.WriteLine("AT+CMGF=1" + vbCr)
        Thread.Sleep(100)

        SPV.WriteLine("AT+CNMI=1,1,0,0,0" + vbCr)
        Thread.Sleep(100)

        SPV.WriteLine("AT+CPMS=""SM""" + vbCr)
        Thread.Sleep(150)

        Rdr = SPV.ReadExisting

        SPV.WriteLine("AT+CMGl=""ALL""" + vbCr)
        Thread.Sleep(5000)

        Rdr = SPV.ReadExisting

        Application.DoEvents()

        ' Ticking chkReadME makes ReadSMSVoda go on to read phone storage after this pass.
        If Rdr.Contains("+CMTI: ""ME"",") Then
            chkReadME.Checked = True
        End If

        mi = Rdr.IndexOf("+CMGL:", 0)

        Do While mi <> -1

            ms = Rdr.IndexOf("+CMGL:", mi + 1)

            If ms = -1 Then
                me2 = Rdr.Length - mi - 5
            Else
                me2 = ms - mi

            End If

            msgCount += 1

            If msgCount > msgIC.GetUpperBound(0) Then ReDim Preserve msgIC(msgCount)
            msgIC(msgCount) = Rdr.Substring(mi, me2).Trim(vbCr).Trim


            If ms = -1 Then Exit Do

            mi = ms

        Loop


        If msgCount >= 0 Then


            For x As Integer = 0 To msgCount

                ExtractMsgV(msgIC(x))

                Application.DoEvents()

            Next

        End If

    End Sub
End Class
