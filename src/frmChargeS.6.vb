Imports System.IO.Ports
Imports System.Threading
Imports System.Text


Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses one "+CMGL:" chunk from ReadSMSMEE into the shared msgIndex, msgStat, msgSentNum,
    ''' msgSentD, msgSentT and msgSrng fields. It then deletes that message from the modem and acts
    ''' on the body by matching fixed phrases. It returns True once a chunk longer than six
    ''' characters is parsed and sent for deletion, even if no phrase matches. It returns False for
    ''' shorter input, or when a parsing error is pending or raised later.
    ''' </summary>
    Private Function ExtractMsgE(ByVal Msgstr As String) As Boolean
        ' Under Resume Next a failing Substring is skipped, and its field keeps the reset value
        ' below; the Err.Number check after parsing turns any such failure into False before the
        ' delete command is sent.
        On Error Resume Next
        ' These fields are shared with the other readers, so they are cleared first to keep values
        ' from a previous message out of this one.
        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""
        Dim tmstr1 As String
        tmstr1 = Msgstr
        Dim pos As Integer
        If Msgstr.Length > 6 Then
            ' Drops the six-character "+CMGL:" prefix. Take a chunk like +CMGL: 4,"REC
            ' READ","+20...",,"yy/MM/dd,hh:mm:ss+zz", then CRLF and the body. The steps below
            ' yield index 4, status REC READ and the sender. The date is the part of the timestamp
            ' before its inner comma, and the time is the rest.
            tmstr1 = tmstr1.Substring(6, tmstr1.Length - 6)
            pos = tmstr1.IndexOf(",")
            Dim tmstr As String
            tmstr = tmstr1.Substring(0, pos)
            ' Val turns " 4" into 4; a non-numeric index gives 0.
            msgIndex = Val(tmstr.Trim())
            tmstr1 = tmstr1.Substring(pos + 1, tmstr1.Length - pos - 1)
            pos = tmstr1.IndexOf(",")

            msgStat = tmstr1.Substring(0, pos).Trim("""").Trim
            'phone number
            tmstr1 = tmstr1.Substring(pos + 1, tmstr1.Length - pos - 1)
            pos = tmstr1.IndexOf(",")

            msgSentNum = tmstr1.Substring(0, pos).Trim("""").Trim
            'date
            tmstr1 = tmstr1.Substring(pos + 1, tmstr1.Length - pos - 1)
            ' Skips the empty field between the sender and the timestamp without storing it.
            pos = tmstr1.IndexOf(",")
            tmstr1 = tmstr1.Substring(pos + 1, tmstr1.Length - pos - 1)
            pos = tmstr1.IndexOf(",")
            msgSentD = tmstr1.Substring(0, pos).Trim("""").Trim
            'time
            tmstr1 = tmstr1.Substring(pos + 1, tmstr1.Length - pos - 1)
            ' The header ends at the first CRLF; the time is everything before it.
            pos = tmstr1.IndexOf(vbCrLf)

            msgSentT = tmstr1.Substring(0, pos).Trim("""").Trim

            'message body
            msgSrng = tmstr1.Substring(pos + 1, tmstr1.Length - pos - 1).Trim("""").Trim(Chr(13)).Trim
            ' Cutting at pos + 1 leaves the LF of the header's CRLF at the start of the body,
            ' which the final Trim removes. Only the first line of the body is then kept, so any
            ' later lines are dropped.
            pos = msgSrng.IndexOf(vbCrLf)
            If pos >= 0 Then
                msgSrng = msgSrng.Substring(0, pos).Trim("""").Trim.Trim("""").Trim(Chr(13)).Trim
            End If
            ' A message whose header failed to parse is rejected here, before it is deleted.
            If Err.Number <> 0 Then Return False
            ' From here any error jumps to BadMsg and returns False, even though the delete below
            ' may already have been sent.
            On Error GoTo BadMsg
            ' Deletes the message by its storage index before its content is acted on, so a listed
            ' message is not handled again on the next pass. The reply is read after 100 ms and
            ' discarded.
            SPE.WriteLine("AT+CMGD=" + msgIndex.ToString + Chr(13))
            Thread.Sleep(100)
            Dim rec As String
            rec = SPE.ReadExisting()
            Dim tmpSng As String
            ' English recharge notice. The number is the 11 characters after "EGP to 2", so a
            ' recipient written as 2 followed by eleven digits yields those eleven digits.
            If msgSrng.Contains("You have recharged") Then
                pos = msgSrng.IndexOf("EGP to 2")
                tmpSng = msgSrng.Substring(pos + 8, 11).Trim
                pos = msgSrng.IndexOf("Balance ")
                Dim balance As Double
                ' Takes at most ten characters after "Balance "; Math.Min shortens the slice when
                ' the body ends sooner, e.g. pos 40 in a 55-character body gives 55 - 40 - 8 = 7
                ' characters.
                balance = GetNumberFromString(msgSrng.Substring(pos + 8, Math.Min(10, msgSrng.Length - pos - 8)).Trim)
                ' Keeps the lowest positive balance seen. With the label at 500, a balance of 450
                ' replaces it and 600 does not; a label of 0 or non-numeric text is always
                ' replaced.
                If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                    lblBalanceE.Text = balance
                End If
                pos = msgSrng.IndexOf("recharged")
                Dim amount As Double
                ' The amount comes from the eight characters after "recharged" (nine letters),
                ' e.g. " 10 EGP " for "recharged 10 EGP to ...".
                amount = GetNumberFromString(msgSrng.Substring(pos + 9, 8).Trim)
                ' Reported only when the trimmed number still has 11 characters; spaces inside the
                ' slice make it shorter.
                If Len(tmpSng) >= 11 Then
                    AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                End If
                Return True
            End If 'msgSrng.
            If msgSrng.Contains("You have successfully transfered") Then
                pos = msgSrng.IndexOf("EGP to 2")
                tmpSng = msgSrng.Substring(pos + 8, 11).Trim
                pos = msgSrng.IndexOf("Balance ")
                Dim balance As Double
                balance = GetNumberFromString(msgSrng.Substring(pos + 8, Math.Min(10, msgSrng.Length - pos - 8)).Trim)
                If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                    lblBalanceE.Text = balance
                End If
                ' "transfered" is ten characters long, hence the +10 when slicing the amount.
                pos = msgSrng.IndexOf("transfered")
                Dim amount As Double
                amount = GetNumberFromString(msgSrng.Substring(pos + 10, 8).Trim(""""))
                If Len(tmpSng) >= 11 Then
                    AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                End If
                Return True
            End If 'msgSrng.
            ' Incoming credit. The sender is taken from the 11 characters starting one character
            ' past "from ", and it goes to AddImpSms rather than AddSmsRep, with a ten-character
            ' minimum.
            If msgSrng.Contains("You have successfully received") Then
                pos = msgSrng.IndexOf("from ")
                tmpSng = msgSrng.Substring(pos + 6, 11).Trim
                pos = msgSrng.IndexOf("received ")
                Dim amount As Double
                amount = GetNumberFromString(msgSrng.Substring(pos + 9, 8).Trim(""""))
                If Len(tmpSng) >= 10 Then
                    AddImpSms(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                End If
                Return True
            End If 'msgSrng.


            ' Failure notices are only counted in lblSmsCE and prepended to the txtInfo log;
            ' DoEvents lets the form repaint.
            If msgSrng.Contains("Recharge failed") Then
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                Application.DoEvents()
                Return True
            End If 'msgSrng.


            ' When chkMsgCode accepts the body, StrToByteArray turns it into bytes that are
            ' decoded as big-endian UTF-16, so the Arabic phrases below can be found in it.
            If chkMsgCode(msgSrng) Then
                Dim result() As Byte
                result = StrToByteArray(msgSrng)
                msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(result)
            End If
            ' First Arabic notice. The number starts one character past the four-character "الى "
            ' marker. The balance is the ten characters after the six-character "رصيدك " marker,
            ' and the amount is the eight characters after the eight-character opening phrase.
            If msgSrng.Contains("تم تحويل") Then
                pos = msgSrng.IndexOf("الى ")
                tmpSng = msgSrng.Substring(pos + 5, 11).Trim
                pos = msgSrng.IndexOf("رصيدك ")
                Dim balance As Double
                balance = GetNumberFromString(msgSrng.Substring(pos + 6, 10).Trim)
                If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                    lblBalanceE.Text = balance
                End If
                pos = msgSrng.IndexOf("تم تحويل")
                Dim amount As Double
                amount = GetNumberFromString(msgSrng.Substring(pos + 8, 8).Trim)
                If Len(tmpSng) >= 11 Then
                    AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                End If

                Return True
            End If 'msgSrng.
            ' Matched only for logging and counting, like "Recharge failed"; no report is written.
            If msgSrng.Contains("فشلت") Then
                txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
            End If 'msgSrng.
            ' Reached for any parsed message, whether or not a phrase matched.
            Return True
        End If 'Msgstr.Length>6
        ' Chunks of six characters or fewer cannot hold the "+CMGL:" prefix plus data.
        Return False
BadMsg:
        Return False
    End Function

    ''' <summary>
    ''' Runs one processing pass. It logs a status line stamped with the current minute and reads
    ''' SIM storage. It reads phone storage only when chkReadME is ticked, which the SIM readers do
    ''' on seeing a "+CMTI: "ME"" notice.
    ''' </summary>
    Private Sub ReadSMSE()
        On Error Resume Next
        txtInfo.Text = " جارى معالجة رسائل اتصالات د " + Minute(Date.Now).ToString() + vbCrLf + txtInfo.Text
        Application.DoEvents()
        ReadSMSSME()
        If chkReadME.Checked Then
            ReadSMSMEE()
        End If
    End Sub

    ''' <summary>
    ''' Reads every message in phone memory with one list command and hands each to ExtractMsgE,
    ''' which also deletes it.
    ''' </summary>
    Private Sub ReadSMSMEE()
        On Error Resume Next

        Dim ArrMsg(100) As String
        Dim Sm1 As Integer
        Sm1 = 0
        Dim Sm2 As Integer
        Sm2 = 0
        Dim smlo As Integer
        smlo = 0
        Dim ArrMsgIndex As Integer
        ArrMsgIndex = -1
        Application.DoEvents()
        ' Text mode, new-message indications and phone storage are set one after another with
        ' short pauses. Their replies pile up in the port buffer and are flushed by the
        ' ReadExisting below, so they do not mix with the list output.
        SPE.WriteLine("AT+CMGF=1" + Chr(13))
        Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" + Chr(13))
        Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=""ME""" + Chr(13))
        Thread.Sleep(150)

        Dim rec As String
        rec = SPE.ReadExisting()
        ' The whole list is expected within two seconds; anything arriving later is not seen by
        ' this pass.
        SPE.WriteLine("AT+CMGl=""ALL""" + Chr(13))
        Thread.Sleep(2000)
        rec = SPE.ReadExisting()
        Application.DoEvents()
        ' Splits the buffer at each "+CMGL:" header. With headers at 10 and 90 in a 200-character
        ' buffer, this gives 80 characters from 10 and 105 characters from 90; the last chunk
        ' leaves out the final five characters of the buffer.
        Sm1 = rec.IndexOf("+CMGL:", 0)
        Do While Sm1 <> -1

            Sm2 = rec.IndexOf("+CMGL:", Sm1 + 1)
            If Sm2 = -1 Then
                smlo = rec.Length - Sm1 - 5
            Else
                smlo = Sm2 - Sm1

            End If
            ArrMsgIndex += 1

            ' ArrMsg starts with 101 slots and grows by one at a time past that.
            If ArrMsgIndex > ArrMsg.GetUpperBound(0) Then ReDim Preserve ArrMsg(ArrMsgIndex)
            ArrMsg(ArrMsgIndex) = rec.Substring(Sm1, smlo).Trim(Chr(13)).Trim()

            If Sm2 = -1 Then
                Exit Do
            Else
                Sm1 = Sm2
            End If
        Loop
        ' No header found means there is nothing to parse.
        If ArrMsgIndex < 0 Then
            Return
        End If
        Dim x As Integer
        For x = 0 To ArrMsgIndex
            ExtractMsgE(ArrMsg(x))
            Application.DoEvents()
        Next


    End Sub

    ''' <summary>
    ''' Reads SIM storage. It asks for the message count, reads slots from count - 1 down to 0, and
    ''' acts on each body. It then deletes the slots whose read completed, and if the SIM still
    ''' reports messages, sweeps slots 29 to 0 with ReadSMSSM30E.
    ''' </summary>
    Private Sub ReadSMSSME()
        On Error Resume Next
        Dim ArrMsg(100) As String
        Dim Sm1 As Integer
        Sm1 = 0
        Dim Sm2 As Integer
        Sm2 = 0
        Dim smlo As Integer
        smlo = 0
        Dim ArrMsgIndex As Integer
        ArrMsgIndex = -1
        Dim rec As String
        Dim i As Integer
        Dim mi As Integer
        Dim msgn As Integer
        Dim rec2(40) As Integer
        Dim rec2ind As Integer
        rec2ind = 0
        rec = ""
        Application.DoEvents()
        SPE.WriteLine("AT+CMGF=1" + Chr(13))
        Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" + Chr(13))
        Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=""SM""" + Chr(13))


        ' Polls up to 31 times, 150 ms apart, for the storage reply; each poll replaces rec, so
        ' only the newest data is checked.
        For mi = 0 To 30
            Thread.Sleep(150)
            rec = SPE.ReadExisting()
            ' A notice that a message went to phone memory switches on the phone-memory pass in
            ' ReadSMSE.
            If rec.Contains("+CMTI: ""ME"",") Then
                chkReadME.Checked = True
            End If
            If rec.Contains("+CPMS:") Then
                Sm1 = rec.IndexOf("+CPMS:", 0)
                If Sm1 = -1 Then
                    Return
                End If
                ' The count is the first number after "+CPMS:". For "+CPMS: 5,30,..." the three
                ' characters " 5," trim to "5" and Val gives 5, while " 12" gives 12. Only three
                ' characters are read, so counts of up to two digits are read whole.
                msgn = Val(rec.Substring(Sm1 + 6, 3).Trim(Chr(13)).Trim().Trim(","))
                ' An empty SIM ends the pass here, before any read or delete.
                If msgn = 0 Then
                    Return
                End If
                Exit For

            End If

            Application.DoEvents()
        Next
        ' When a For loop runs to completion, mi ends one past its upper bound, so 31 means no
        ' "+CPMS:" reply arrived; Exit For leaves mi at 30 or less.
        If mi > 30 Then
            txtInfo.Text = "خطء فى قراءة عدد الرسائل" + vbCrLf + txtInfo.Text
            Return
        End If
        ' One entry per expected message, plus one spare, for the slots to delete.
        ReDim rec2(msgn)

        ' Reads from the highest expected slot down, resetting the shared fields so a failed parse
        ' carries nothing over from the previous message.
        For mi = msgn - 1 To 0 Step -1
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""
            SPE.WriteLine("AT+CMGR=" + mi.ToString + Chr(13))
            rec = ""
            ' Accumulates replies for up to 31 × 300 ms. A complete reply ("+CMGR:" plus a blank
            ' line before "OK") queues the slot for deletion. A reply ending in OK without that
            ' blank line ends the wait without queuing, so such a slot stays on the SIM.
            For i = 0 To 30
                Thread.Sleep(300)
                rec &= SPE.ReadExisting()

                If rec.Contains("+CMGR:") AndAlso rec.Contains(vbCrLf + vbCrLf + "OK") Then
                    rec2(rec2ind) = mi
                    rec2ind += 1
                    Exit For
                End If
                If rec.Contains(vbCrLf + "OK") Then
                    Exit For

                End If
                Application.DoEvents()
            Next
            ' Only a reply carrying "+CMGR:" is parsed; timeouts and empty slots go straight to
            ' the next slot.
            If rec.Contains("+CMGR:") Then

                Dim rec1 As String
                ' Parsing errors jump to BadMsg at the end of the loop body, so one malformed
                ' message skips only itself.
                On Error GoTo BadMsg
                rec1 = rec
                If rec.Length > 6 Then

                    Dim pos As Integer
                    pos = rec1.IndexOf("+CMGR:")
                    ' The "+CMGR:" header has status, sender, an empty field and the timestamp.
                    ' The comma splits mirror ExtractMsgE, without an index field, since the slot
                    ' number is already known.
                    rec1 = rec1.Substring(pos + 6, rec1.Length - pos - 6)
                    pos = rec1.IndexOf(",")
                    msgStat = rec1.Substring(0, pos).Trim("""").Trim
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(",")

                    msgSentNum = rec1.Substring(0, pos).Trim("""").Trim
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(",")
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(",")
                    msgSentD = rec1.Substring(0, pos).Trim("""").Trim
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(vbCrLf)
                    msgSentT = rec1.Substring(0, pos).Trim("""").Trim
                    ' Cutting at pos + 1 leaves a leading LF, removed by the final Trim below; the
                    ' body runs up to the blank line before "OK".
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(vbCrLf + vbCrLf + "OK")
                    msgSrng = rec1.Substring(0, pos).Trim("""").Trim(Chr(13)).Trim

                    pos = msgSrng.IndexOf(vbCrLf)
                    If pos >= 0 Then
                        msgSrng = msgSrng.Substring(0, pos).Trim("""").Trim.Trim("""").Trim(Chr(13)).Trim
                    End If

                    Dim tmpSng As String
                    ' The English branches match and slice as in ExtractMsgE; ElseIf means only
                    ' the first matching phrase is acted on.
                    If msgSrng.Contains("You have recharged") Then
                        pos = msgSrng.IndexOf("EGP to 2")
                        tmpSng = msgSrng.Substring(pos + 8, 11).Trim

                        pos = msgSrng.IndexOf("Balance ")
                        Dim balance As Double
                        balance = GetNumberFromString(msgSrng.Substring(pos + 8, Math.Min(10, msgSrng.Length - pos - 8)).Trim)
                        If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                            lblBalanceE.Text = balance
                        End If
                        pos = msgSrng.IndexOf("recharged")
                        Dim amount As Double
                        amount = GetNumberFromString(msgSrng.Substring(pos + 9, 8).Trim(""""))
                        If Len(tmpSng) >= 11 Then
                            AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                        End If
                    ElseIf msgSrng.Contains("You have successfully transfered") Then
                        pos = msgSrng.IndexOf("EGP to 2")
                        tmpSng = msgSrng.Substring(pos + 8, 11).Trim

                        pos = msgSrng.IndexOf("Balance ")
                        Dim balance As Double
                        balance = GetNumberFromString(msgSrng.Substring(pos + 8, Math.Min(10, msgSrng.Length - pos - 8)).Trim)
                        If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                            lblBalanceE.Text = balance
                        End If

                        pos = msgSrng.IndexOf("transfered")

                        Dim amount As Double
                        amount = GetNumberFromString(msgSrng.Substring(pos + 10, 8).Trim(""""))
                        If Len(tmpSng) >= 11 Then
                            AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                        End If

                    ElseIf msgSrng.Contains("You have successfully received") Then
                        pos = msgSrng.IndexOf("from ")
                        tmpSng = msgSrng.Substring(pos + 6, 11).Trim

                        pos = msgSrng.IndexOf("received ")

                        Dim amount As Double
                        amount = GetNumberFromString(msgSrng.Substring(pos + 9, 8).Trim(""""))
                        If Len(tmpSng) >= 10 Then
                            AddImpSms(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                        End If

                    ElseIf msgSrng.Contains("Recharge failed") Then
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                        Application.DoEvents()

                    Else
                        ' Bodies matching no English phrase are decoded from big-endian UTF-16
                        ' when chkMsgCode accepts them, then checked against the Arabic phrases.
                        If chkMsgCode(msgSrng) Then
                            Dim result() As Byte
                            result = StrToByteArray(msgSrng)
                            msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(result)
                        End If
                        If msgSrng.Contains("تم تحويل") Then
                            ' Here the marker includes a leading space, so pos + 6 starts one
                            ' character past its five characters.
                            pos = msgSrng.IndexOf(" الى ")
                            tmpSng = msgSrng.Substring(pos + 6, 11).Trim
                            pos = msgSrng.IndexOf("رصيدك ")

                            Dim balance As Double
                            balance = GetNumberFromString(msgSrng.Substring(pos + 6, 10).Trim)
                            If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                                lblBalanceE.Text = balance
                            End If

                            pos = msgSrng.IndexOf("تم تحويل")
                            Dim amount As Double
                            amount = GetNumberFromString(msgSrng.Substring(pos + 8, 8).Trim(""""))
                            If Len(tmpSng) >= 11 Then
                                AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                            End If
                        ElseIf msgSrng.Contains("تم شحن") Then
                            pos = msgSrng.IndexOf("للرقم")
                            tmpSng = msgSrng.Substring(pos + 5, 12).Trim
                            pos = msgSrng.IndexOf("رصيدك ")

                            Dim balance As Double
                            balance = GetNumberFromString(msgSrng.Substring(pos + 6, 10).Trim)
                            If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                                lblBalanceE.Text = balance
                            End If

                            pos = msgSrng.IndexOf("تم شحن")
                            Dim amount As Double
                            amount = GetNumberFromString(msgSrng.Substring(pos + 6, 8).Trim)
                            If Len(tmpSng) >= 11 Then
                                AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                            End If
                        ElseIf msgSrng.Contains("فشلت") Then
                            txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                            lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        End If
                    End If
                End If
            End If

BadMsg:
            ' Clears the handled error so BadMsg can trap a failure on the next slot; an error
            ' raised while still in the handled state would not be trapped.
            On Error GoTo -1
            Application.DoEvents()

        Next
        On Error Resume Next
        ' Deletes only the queued slots, after all reads are done and 250 ms apart; the delete
        ' replies are left in the port buffer.
        For i = 0 To rec2ind - 1
            SPE.WriteLine("AT+CMGD=" + rec2(i).ToString + Chr(13))
            Thread.Sleep(250)
            Application.DoEvents()
        Next

        ' Asks for the count again. If messages remain after the deletes, the fixed sweep of slots
        ' 29 to 0 runs, reaching messages outside slots 0 to count - 1.
        SPE.WriteLine("AT+CPMS=""SM""" + Chr(13))
        For mi = 0 To 20
            Thread.Sleep(150)
            rec = SPE.ReadExisting()


            If rec.Contains("+CPMS:") Then
                Sm1 = rec.IndexOf("+CPMS:", 0)
                If Sm1 = -1 Then
                    Return
                End If

                msgn = Val(rec.Substring(Sm1 + 6, 3).Trim(Chr(13)).Trim().Trim(","))
                If msgn = 0 Then
                    Return
                End If
                ReadSMSSM30E()
                Exit For

            End If

            Application.DoEvents()

        Next

    End Sub

    ''' <summary>
    ''' Sweeps SIM slots 29 down to 0 regardless of the reported count. Each complete message is
    ''' processed as in ReadSMSSME, and the queued slots are deleted at the end.
    ''' </summary>
    Private Sub ReadSMSSM30E()
        On Error Resume Next
        Dim ArrMsg(100) As String
        Dim Sm1 As Integer
        Sm1 = 0
        Dim Sm2 As Integer
        Sm2 = 0
        Dim smlo As Integer
        smlo = 0
        Dim ArrMsgIndex As Integer
        ArrMsgIndex = -1
        Dim rec As String
        Dim mi As Integer
        Dim i As Integer
        Dim rec2(40) As Integer
        Dim rec2ind As Integer
        rec2ind = 0
        rec = ""
        Application.DoEvents()

        ' Shared fields are reset for each slot so a failed parse starts from empty values.
        For mi = 29 To 0 Step -1
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""
            SPE.WriteLine("AT+CMGR=" + mi.ToString + Chr(13))
            rec = ""
            For i = 0 To 30
                Thread.Sleep(300)
                rec &= SPE.ReadExisting()
                ' The phone-memory notice can arrive at any time, so it is also watched while each
                ' slot is read.
                If rec.Contains("+CMTI: ""ME"",") Then
                    chkReadME.Checked = True
                End If
                ' At most 30 slots are queued, within the 41 entries of rec2.
                If rec.Contains("+CMGR:") AndAlso rec.Contains(vbCrLf + vbCrLf + "OK") Then
                    rec2(rec2ind) = mi
                    rec2ind += 1
                    Exit For
                End If
                If rec.Contains(vbCrLf + "OK") Then
                    Exit For
                End If

                Application.DoEvents()
            Next
            If rec.Contains("+CMGR:") Then 'sure from retiving message

                Dim rec1 As String
                ' As in ReadSMSSME, a parsing error jumps to BadMsg and skips only this slot.
                On Error GoTo BadMsg
                rec1 = rec
                If rec.Length > 6 Then

                    Dim pos As Integer
                    pos = rec1.IndexOf("+CMGR:")
                    rec1 = rec1.Substring(pos + 6, rec1.Length - pos - 6)
                    pos = rec1.IndexOf(",")
                    msgStat = rec1.Substring(0, pos).Trim("""").Trim
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(",")

                    msgSentNum = rec1.Substring(0, pos).Trim("""").Trim
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(",")
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(",")
                    msgSentD = rec1.Substring(0, pos).Trim("""").Trim
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(vbCrLf)
                    msgSentT = rec1.Substring(0, pos).Trim("""").Trim
                    rec1 = rec1.Substring(pos + 1, rec1.Length - pos - 1)

                    pos = rec1.IndexOf(vbCrLf + vbCrLf + "OK")
                    msgSrng = rec1.Substring(0, pos).Trim("""").Trim(Chr(13)).Trim

                    pos = msgSrng.IndexOf(vbCrLf)
                    If pos >= 0 Then
                        msgSrng = msgSrng.Substring(0, pos).Trim("""").Trim.Trim("""").Trim(Chr(13)).Trim
                    End If

                    Dim tmpSng As String
                    ' In this branch amount holds the balance and amount1 the recharged sum.
                    If msgSrng.Contains("You have recharged") Then
                        pos = msgSrng.IndexOf("EGP to 2")
                        tmpSng = msgSrng.Substring(pos + 8, 11).Trim
                        pos = msgSrng.IndexOf("Balance ")
                        Dim amount As Double
                        amount = GetNumberFromString(msgSrng.Substring(pos + 8, Math.Min(10, msgSrng.Length - pos - 8)).Trim(""""))
                        If Val(lblBalanceE.Text) > amount Or Val(lblBalanceE.Text) <= 0 Then
                            lblBalanceE.Text = amount
                        End If
                        pos = msgSrng.IndexOf("recharged")
                        Dim amount1 As Double
                        amount1 = GetNumberFromString(msgSrng.Substring(pos + 9, 8).Trim(""""))
                        If Len(tmpSng) >= 11 Then
                            AddSmsRep(tmpSng, msgSentT, msgSrng, amount1, 3, msgSentD)
                        End If

                    ElseIf msgSrng.Contains("You have successfully transfered") Then
                        pos = msgSrng.IndexOf("EGP to 2")
                        tmpSng = msgSrng.Substring(pos + 8, 11).Trim
                        pos = msgSrng.IndexOf("Balance ")
                        Dim amount As Double
                        amount = GetNumberFromString(msgSrng.Substring(pos + 8, Math.Min(10, msgSrng.Length - pos - 8)).Trim)
                        If Val(lblBalanceE.Text) > amount Or Val(lblBalanceE.Text) <= 0 Then
                            lblBalanceE.Text = amount
                        End If

                        pos = msgSrng.IndexOf("transfered")
                        Dim amount1 As Double
                        amount1 = GetNumberFromString(msgSrng.Substring(pos + 10, 8).Trim(""""))
                        If Len(tmpSng) >= 11 Then
                            AddSmsRep(tmpSng, msgSentT, msgSrng, amount1, 3, msgSentD)
                        End If

                    ElseIf msgSrng.Contains("You have successfully received") Then
                        pos = msgSrng.IndexOf("from ")
                        tmpSng = msgSrng.Substring(pos + 6, 11).Trim

                        pos = msgSrng.IndexOf("received ")

                        Dim amount As Double
                        amount = GetNumberFromString(msgSrng.Substring(pos + 9, 8).Trim(""""))
                        If Len(tmpSng) >= 10 Then
                            AddImpSms(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                        End If

                    ElseIf msgSrng.Contains("Recharge failed") Then
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                        Application.DoEvents()

                    Else
                        If chkMsgCode(msgSrng) Then
                            Dim result() As Byte
                            result = StrToByteArray(msgSrng)
                            msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(result)
                        End If
                        If msgSrng.Contains("تم تحويل") Then
                            pos = msgSrng.IndexOf("الى ")
                            ' The number starts one character past the four-character "الى "
                            ' marker, as in ExtractMsgE.
                            tmpSng = msgSrng.Substring(pos + 5, 11).Trim
                            pos = msgSrng.IndexOf("رصيدك ")

                            Dim balance As Double
                            balance = GetNumberFromString(msgSrng.Substring(pos + 6, 10).Trim(""""))
                            If Val(lblBalanceE.Text) > balance Or Val(lblBalanceE.Text) <= 0 Then
                                lblBalanceE.Text = balance
                            End If

                            pos = msgSrng.IndexOf("تم تحويل")
                            Dim amount As Double
                            amount = GetNumberFromString(msgSrng.Substring(pos + 8, 8).Trim(""""))
                            If Len(tmpSng) >= 11 Then
                                AddSmsRep(tmpSng, msgSentT, msgSrng, amount, 3, msgSentD)
                            End If
                        ElseIf msgSrng.Contains("فشلت") Then
                            txtInfo.Text = msgSrng + vbCrLf + txtInfo.Text
                            lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        End If
                    End If
                End If '   If rec.Length > 6 Then
            End If

BadMsg:
            ' Clears the handled error so each slot gets its own chance at the handler.
            On Error GoTo -1
            Application.DoEvents()

        Next
        On Error Resume Next
        ' Queued slots are deleted 200 ms apart once the sweep is finished.
        For i = 0 To rec2ind - 1
            SPE.WriteLine("AT+CMGD=" + rec2(i).ToString + Chr(13))
            Thread.Sleep(200)
            Application.DoEvents()

        Next
    End Sub


End Class
