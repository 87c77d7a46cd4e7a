Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses one entry from a text-mode "+CMGL:" listing, as split out by ReadSMSMEE, into the
    ''' form-level msgIndex, msgStat, msgSentNum, msgSentD, msgSentT and msgSrng fields. It then
    ''' deletes that entry from the modem and acts on the body. It returns False when the entry is
    ''' six characters or shorter or when parsing raised an error. Otherwise it returns True,
    ''' whether or not a known body matched.
    ''' </summary>
    Private Function ExtractMsgE(Msgstr As String) As Boolean
        ' A missing comma makes IndexOf return -1 and the following Substring throw; Resume Next
        ' carries on, and the Err.Number check after the header parse turns any such error into
        ' False.
        On Error Resume Next
        Dim MsgL, MsgI As Integer
        Dim SmsContent As String
        ' The shared fields are cleared first so that a failed parse cannot leave values from the
        ' previous message behind.
        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""
        SmsContent = Msgstr
        If Msgstr.Length > 6 Then
            ' Drops the six-character "+CMGL:" prefix. For example, from '+CMGL: 3,"REC
            ' UNREAD",...' the text before the next comma is " 3", which Val turns into 3.
            SmsContent = SmsContent.Substring(6, SmsContent.Length - 6)
            MsgI = SmsContent.IndexOf(",")
            Dim str As String = SmsContent.Substring(0, MsgI)
            msgIndex = Val(str.Trim)
            SmsContent = SmsContent.Substring(MsgI + 1, SmsContent.Length - MsgI - 1)
            MsgI = SmsContent.IndexOf(",")
            msgStat = SmsContent.Substring(0, MsgI).Trim(Chr(34)).Trim
            SmsContent = SmsContent.Substring(MsgI + 1, SmsContent.Length - MsgI - 1)
            ' The field after the sender is skipped. The modem's timestamp holds a comma, so
            ' splitting on commas gives the date part for msgSentD and then the time part, which
            ' runs up to the CRLF before the body.
            MsgI = SmsContent.IndexOf(",")
            msgSentNum = SmsContent.Substring(0, MsgI).Trim(Chr(34)).Trim
            SmsContent = SmsContent.Substring(MsgI + 1, SmsContent.Length - MsgI - 1)
            MsgI = SmsContent.IndexOf(",")
            SmsContent = SmsContent.Substring(MsgI + 1, SmsContent.Length - MsgI - 1)
            MsgI = SmsContent.IndexOf(",")
            msgSentD = SmsContent.Substring(0, MsgI).Trim(Chr(34)).Trim
            SmsContent = SmsContent.Substring(MsgI + 1, SmsContent.Length - MsgI - 1)
            MsgI = SmsContent.IndexOf(vbCrLf)
            msgSentT = SmsContent.Substring(0, MsgI).Trim(Chr(34)).Trim
            ' The body starts one character after the CR, so it begins with LF; the final Trim
            ' removes that, and the Trim calls also strip stray quotes and CRs.
            msgSrng = SmsContent.Substring(MsgI + 1, SmsContent.Length - MsgI - 1).Trim(Chr(34)).Trim(vbCr).Trim
            ' Only the first line of the body is kept, so later lines such as a trailing blank
            ' line or "OK" are dropped.
            MsgI = msgSrng.IndexOf(vbCrLf)
            If MsgI >= 0 Then
                msgSrng = msgSrng.Substring(0, MsgI).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim(vbCr).Trim
            End If
            ' Stops here on any parse error, before the delete command, so a message that failed
            ' to parse stays in the modem.
            If Err.Number <> 0 Then Return False
            ' From here on, any error jumps to BadMsg and the function returns False.
            On Error GoTo BadMsg
            ' The entry is deleted by its index before the body is handled, so it is gone even if
            ' the handling below fails. The reply is read after a 100 ms pause only to empty the
            ' port buffer.
            SPE.WriteLine("AT+CMGD=" & msgIndex.ToString & vbCr)
            System.Threading.Thread.Sleep(100)
            Str = SPE.ReadExisting()
            ' English outgoing-recharge notice. "EGP to 2" is eight characters, so the 11
            ' characters after the "2" are taken as the number: "...EGP to 201001234567" gives
            ' "01001234567".
            If msgSrng.Contains("You have recharged") Then
                Dim Mob, MobF As String
                Dim Bal As Double
                Dim Transfered As Double
                MsgI = msgSrng.IndexOf("EGP to 2")
                MobF = msgSrng.Substring(MsgI + 8, 11).Trim
                MsgI = msgSrng.IndexOf("Balance ")
                ' "Balance " is eight characters. Math.Min caps the slice at the text that
                ' remains, so a balance at the very end of a short body still yields a substring.
                Bal = GetNumberFromString(msgSrng.Substring(MsgI + 8, Math.Min(10, msgSrng.Length - MsgI - 8)).Trim)
                ' The balance label only moves downward unless it is empty or non-positive. Val of
                ' a non-numeric label is 0, which counts as non-positive. With the label at 150, a
                ' parsed 120 replaces it; a parsed 180 is ignored.
                If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                'rechargeed
                MsgI = msgSrng.IndexOf("recharged")
                ' "recharged" is nine characters; the amount is taken from the next eight
                ' characters.
                Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 9, 8).Trim)
                ' A report row is added only when a full 11-character number was cut out.
                If Len(MobF) >= 11 Then
                    AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                End If
                Return True
            ElseIf msgSrng.Contains("You have successfully transfered") Then
                Dim Mob, MobF As String
                Dim Bal As Double
                Dim Transfered As Double
                MsgI = msgSrng.IndexOf("EGP to 2")
                MobF = msgSrng.Substring(MsgI + 8, 11).Trim
                MsgI = msgSrng.IndexOf("Balance ")
                Bal = GetNumberFromString(msgSrng.Substring(MsgI + 8, Math.Min(10, msgSrng.Length - MsgI - 8)).Trim)
                If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                'transfered
                MsgI = msgSrng.IndexOf("transfered")
                Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 10, 8).Trim(Chr(34)))
                If Len(MobF) >= 11 Then
                    AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                End If
                Return True
            ElseIf msgSrng.Contains("You have successfully received") Then
                Dim Mob, MobF As String
                Dim Bal As Double
                Dim Transfered As Double
                MsgI = msgSrng.IndexOf("from ")
                MobF = msgSrng.Substring(MsgI + 6, 11).Trim
                'received
                MsgI = msgSrng.IndexOf("received ")
                Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 9, 8).Trim(Chr(34)))
                If Len(MobF) >= 10 Then AddImpSms(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                Return True
            ElseIf msgSrng.Contains("Recharge failed") Then
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                System.Windows.Forms.Application.DoEvents()
                Return True
            End If
            ' Bodies that match none of the English markers are checked by publicdic.chkMsgCode.
            ' When it accepts a body, the body is converted to bytes and decoded as big-endian
            ' UTF-16, so the Arabic markers below can match it.
            If publicdic.chkMsgCode(msgSrng) Then
                Dim BArray() As Byte = publicdic.StrToByteArray(msgSrng)
                msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(BArray)
            End If
            ' Arabic transfer notice. The number starts one character past the end of the
            ' four-character "الى " marker. The balance is a fixed ten characters after "رصيدك ",
            ' and the amount is eight characters after the eight-character transfer marker.
            If msgSrng.Contains("تم تحويل") Then
                Dim Mob, MobF As String
                Dim Bal As Double
                Dim Transfered As Double
                MsgI = msgSrng.IndexOf("الى ")
                MobF = msgSrng.Substring(MsgI + 5, 11).Trim
                MsgI = msgSrng.IndexOf("رصيدك ")
                Bal = GetNumberFromString(msgSrng.Substring(MsgI + 6, 10).Trim)
                If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                'rechargeed
                MsgI = msgSrng.IndexOf("تم تحويل")
                Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 8, 8).Trim)
                If Len(MobF) >= 11 Then
                    AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                End If
            ElseIf msgSrng.Contains("فشلت") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
            End If
            ' Reached for every entry that parsed, including bodies that matched no marker; those
            ' are deleted without any other action.
            Return True
        Else
            ' Entries of six characters or fewer cannot hold the "+CMGL:" prefix and a body.
            Return False
        End If
BadMsg:
        Return False
    End Function

    ''' <summary>
    ''' Entry point for one processing pass. It logs a status line stamped with the current minute,
    ''' then reads SIM storage through ReadSMSSME. It reads phone memory through ReadSMSMEE only
    ''' when chkReadME is ticked, and it is ticked when a phone-memory arrival notice was seen.
    ''' </summary>
    Private Sub ReadSMSE()
        On Error Resume Next
        txtInfo.Text = " جارى معالجة رسائل اتصالات د " & Minute(Now).ToString & vbCrLf & txtInfo.Text
        System.Windows.Forms.Application.DoEvents()
        ReadSMSSME()
        If chkReadME.Checked = True Then
            ReadSMSMEE()
        End If
    End Sub

    ''' <summary>
    ''' Reads phone-memory ("ME") messages in one batch. It selects text mode, new-message notices
    ''' and ME storage, lists all messages, and splits the listing at each "+CMGL:". Each piece goes
    ''' to ExtractMsgE, which deletes and handles it.
    ''' </summary>
    Private Sub ReadSMSMEE()
        On Error Resume Next
        Dim ind As Integer
        Dim str As String
        Dim MsgChr(100) As String
        Dim i As Integer
        Dim iNext As Integer
        Dim MsgLen As Integer
        Dim MsgCnt As Integer
        MsgCnt = -1

        System.Windows.Forms.Application.DoEvents()
        ' Setup replies are not checked; each command just gets a fixed pause.
        SPE.WriteLine("AT+CMGF=1" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=""ME""" & vbCr)
        System.Threading.Thread.Sleep(150)
        ' This read empties the setup replies from the buffer, so the next read sees only the
        ' listing.
        str = SPE.ReadExisting()
        SPE.WriteLine("AT+CMGl=""ALL""" & vbCr)
        ' The listing is read once after a 2 s wait; anything that arrives later is left in the
        ' buffer for the next reader.
        System.Threading.Thread.Sleep(2000)
        str = SPE.ReadExisting()
        System.Windows.Forms.Application.DoEvents()
        i = str.IndexOf("+CMGL:", 0)
        Do While i <> -1
            ' Each entry runs from one "+CMGL:" up to the next one.
            iNext = str.IndexOf("+CMGL:", i + 1)
            If iNext = -1 Then
                ' The last entry stops five characters short of the end of the reply. With a reply
                ' ending CR LF "OK" CR LF, those five characters are LF, "OK", CR and LF.
                MsgLen = str.Length - i - 5
            Else
                MsgLen = iNext - i
            End If
            MsgCnt = MsgCnt + 1
            ' MsgChr starts with 101 slots (0 to 100); when a further entry arrives, ReDim
            ' Preserve grows the array by one and keeps the earlier entries.
            If MsgCnt > MsgChr.GetUpperBound(0) Then ReDim Preserve MsgChr(MsgCnt)
            MsgChr(MsgCnt) = str.Substring(i, MsgLen).Trim(vbCr).Trim
            If iNext = -1 Then Exit Do
            i = iNext
        Loop
        ' MsgCnt is still -1 when the listing had no "+CMGL:" at all.
        If MsgCnt >= 0 Then
            Dim y As Integer
            For y = 0 To MsgCnt
                ExtractMsgE(MsgChr(y))
                System.Windows.Forms.Application.DoEvents()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads SIM ("SM") messages one at a time. It asks for the stored count, reads each index from
    ''' count-1 down to 0 with AT+CMGR, and parses and handles each body. Indices whose reads
    ''' completed are queued and deleted after the loop. If the count is still above zero
    ''' afterwards, it falls back to ReadSMSSM30E.
    ''' </summary>
    Private Sub ReadSMSSME()
        On Error Resume Next
        Dim MsgChr(100) As String
        Dim i As Integer
        Dim iNext As Integer
        Dim MsgLen As Integer
        Dim MsgCnt As Integer
        MsgCnt = -1
        Dim Ind As Integer
        Dim Str As String
        Dim Cnt As Integer
        Dim ch As String
        Dim DelIndex(40) As Integer
        Dim MsgI As Integer
        Dim DelCnt As Integer
        DelCnt = 0
        Str = ""
        System.Windows.Forms.Application.DoEvents()
        SPE.WriteLine("AT+CMGF=1" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=""SM""" & vbCr)
        ' Polls up to 31 times, 150 ms apart, for the "+CPMS:" reply that carries the
        ' stored-message count.
        For Cnt = 0 To 30
            System.Threading.Thread.Sleep(150)
            Str = SPE.ReadExisting()
            ' A "+CMTI: "ME"," notice means a message went to phone memory; ticking chkReadME
            ' makes ReadSMSE also scan ME.
            If Str.Contains("+CMTI: ""ME"",") Then
                chkReadME.Checked = True
            End If
            If Str.Contains("+CPMS:") Then
                i = Str.IndexOf("+CPMS:", 0)
                If i = -1 Then
                    Exit Sub
                End If
                ' The count is the three characters after "+CPMS:", stripped of CR, spaces and
                ' commas. For example, "+CPMS: 5,30" gives " 5," and then 5.
                MsgCnt = Val(Str.Substring(i + 6, 3).Trim(vbCr).Trim.Trim(","))
                If MsgCnt = 0 Then
                    Exit Sub
                End If
                Exit For
            End If
            System.Windows.Forms.Application.DoEvents()
        Next
        ' Cnt ends above 30 only when all 31 polls passed without an Exit For, meaning no count
        ' reply arrived; the Arabic error text is logged.
        If Cnt > 30 Then
            txtInfo.Text = "خطء فى قراءة عدد الرسائل" & vbCrLf & txtInfo.Text
            Exit Sub
        End If
        ' Indices are read from the highest down to 0, and the shared fields are reset for each
        ' one so that an empty slot leaves nothing over.
        For Cnt = MsgCnt - 1 To 0 Step -1
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""
            SPE.WriteLine("AT+CMGR=" & Cnt.ToString & vbCr)
            Str = ""
            ' Waits up to 31 polls of 300 ms (about 9.3 s), appending each read. A "+CMGR:" reply
            ' that ends with a blank line and "OK" queues its index for deletion; a bare OK means
            ' an empty slot and ends the wait without queueing.
            For Ind = 0 To 30
                System.Threading.Thread.Sleep(300)
                Str &= SPE.ReadExisting()
                If Str.Contains("+CMGR:") AndAlso Str.Contains(vbCrLf & vbCrLf & "OK") Then
                    ' DelIndex starts with 41 slots and grows by one whenever another index must
                    ' be queued.
                    If DelCnt > DelIndex.GetUpperBound(0) Then ReDim Preserve DelIndex(DelCnt)
                    DelIndex(DelCnt) = Cnt
                    DelCnt = DelCnt + 1
                    Exit For
                ElseIf Str.Contains(vbCrLf & "OK") Then
                    Exit For
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            If Str.Contains("+CMGR:") Then
                ' For the rest of this message, an error jumps to BadMsg, so one bad message skips
                ' only its own handling.
                On Error GoTo BadMsg
                ch = Str
                If Str.Length > 6 Then
                    MsgI = ch.IndexOf("+CMGR:")
                    ' A +CMGR reply has no index field, so after "+CMGR:" the fields are status,
                    ' sender, a skipped field, then date and time split at the timestamp's inner
                    ' comma.
                    ch = ch.Substring(MsgI + 6, ch.Length - MsgI - 6)
                    MsgI = ch.IndexOf(",")
                    msgStat = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(",")
                    msgSentNum = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(",")
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(",")
                    msgSentD = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(vbCrLf)
                    msgSentT = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    ' The body ends at the blank line before the final "OK".
                    MsgI = ch.IndexOf(vbCrLf & vbCrLf & "OK")
                    msgSrng = ch.Substring(0, MsgI).Trim(Chr(34)).Trim(vbCr).Trim
                    MsgI = msgSrng.IndexOf(vbCrLf)
                    If MsgI >= 0 Then
                        msgSrng = msgSrng.Substring(0, MsgI).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim(vbCr).Trim
                    End If
                    ' The English branches here use the same offsets as ExtractMsgE; only the
                    ' recharge amount is trimmed of quotes instead of whitespace.
                    If msgSrng.Contains("You have recharged") Then
                        Dim Mob, MobF As String
                        Dim Bal As Double
                        Dim Transfered As Double
                        MsgI = msgSrng.IndexOf("EGP to 2")
                        MobF = msgSrng.Substring(MsgI + 8, 11).Trim
                        MsgI = msgSrng.IndexOf("Balance ")
                        Bal = GetNumberFromString(msgSrng.Substring(MsgI + 8, Math.Min(10, msgSrng.Length - MsgI - 8)).Trim)
                        If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                        'rechargeed
                        MsgI = msgSrng.IndexOf("recharged")
                        Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 9, 8).Trim(Chr(34)))
                        If Len(MobF) >= 11 Then
                            AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                        End If
                    ElseIf msgSrng.Contains("You have successfully transfered") Then
                        Dim Mob, MobF As String
                        Dim Bal As Double
                        Dim Transfered As Double
                        MsgI = msgSrng.IndexOf("EGP to 2")
                        MobF = msgSrng.Substring(MsgI + 8, 11).Trim
                        MsgI = msgSrng.IndexOf("Balance ")
                        Bal = GetNumberFromString(msgSrng.Substring(MsgI + 8, Math.Min(10, msgSrng.Length - MsgI - 8)).Trim)
                        If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                        'transfered
                        MsgI = msgSrng.IndexOf("transfered")
                        Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 10, 8).Trim(Chr(34)))
                        If Len(MobF) >= 11 Then
                            AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                        End If
                    ElseIf msgSrng.Contains("You have successfully received") Then
                        Dim Mob, MobF As String
                        Dim Bal As Double
                        Dim Transfered As Double
                        MsgI = msgSrng.IndexOf("from ")
                        MobF = msgSrng.Substring(MsgI + 6, 11).Trim
                        'received
                        MsgI = msgSrng.IndexOf("received ")
                        Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 9, 8).Trim(Chr(34)))
                        If Len(MobF) >= 10 Then AddImpSms(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                    ElseIf msgSrng.Contains("Recharge failed") Then
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        ' Decoding is tried only after every English marker has failed, so English
                        ' bodies are matched on the raw text.
                        If publicdic.chkMsgCode(msgSrng) Then
                            Dim BArray() As Byte = publicdic.StrToByteArray(msgSrng)
                            msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(BArray)
                        End If
                        If msgSrng.Contains("تم تحويل") Then
                            Dim Mob, MobF As String
                            Dim Bal As Double
                            Dim Transfered As Double
                            ' This marker has a leading space and is five characters long, so the
                            ' offset of six skips one character after it.
                            MsgI = msgSrng.IndexOf(" الى ")
                            MobF = msgSrng.Substring(MsgI + 6, 11).Trim
                            MsgI = msgSrng.IndexOf("رصيدك ")
                            Bal = GetNumberFromString(msgSrng.Substring(MsgI + 6, 10).Trim)
                            If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                            'rechargeed
                            MsgI = msgSrng.IndexOf("تم تحويل")
                            Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 8, 8).Trim(Chr(34)))
                            If Len(MobF) >= 11 Then
                                AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                            End If
                        ElseIf msgSrng.Contains("تم شحن") Then
                            Dim Mob, MobF As String
                            Dim Bal As Double
                            Dim Transfered As Double
                            MsgI = msgSrng.IndexOf("للرقم")
                            MobF = msgSrng.Substring(MsgI + 5, 12).Trim
                            MsgI = msgSrng.IndexOf("رصيدك ")
                            Bal = GetNumberFromString(msgSrng.Substring(MsgI + 6, 10).Trim)
                            If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                            'rechargeed
                            MsgI = msgSrng.IndexOf("تم شحن")
                            Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 6, 8).Trim)
                            If Len(MobF) >= 11 Then
                                AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                            End If
                        ElseIf msgSrng.Contains("فشلت") Then
                            txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                            lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        End If
                    End If
                End If
            End If
' Both a failed parse and the normal path land here. On Error GoTo -1 clears the pending error so
' that the next message's failure can jump here again.
BadMsg:
            On Error GoTo -1
            System.Windows.Forms.Application.DoEvents()
        Next
        On Error Resume Next
        ' Deletions happen only after all reads, so no slot is removed while the read loop is
        ' still walking indices. The commands are 250 ms apart and their replies are not read.
        For Ind = 0 To DelCnt - 1
            SPE.WriteLine("AT+CMGD=" & DelIndex(Ind).ToString & vbCr)
            System.Threading.Thread.Sleep(250)
            System.Windows.Forms.Application.DoEvents()
        Next
        ' Re-queries the count after the deletions. If it is still non-zero, ReadSMSSM30E sweeps
        ' fixed slots; if no reply arrives within 21 polls, the sub ends quietly.
        SPE.WriteLine("AT+CPMS=""SM""" & vbCr)
        For Cnt = 0 To 20
            System.Threading.Thread.Sleep(150)
            Str = SPE.ReadExisting()
            If Str.Contains("+CPMS:") Then
                i = Str.IndexOf("+CPMS:", 0)
                If i = -1 Then
                    Exit Sub
                End If
                MsgCnt = Val(Str.Substring(i + 6, 3).Trim(vbCr).Trim.Trim(","))
                If MsgCnt = 0 Then
                    Exit Sub
                End If
                Call ReadSMSSM30E()
                Exit For
            End If
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Fallback sweep over SIM slots 29 down to 0 that does not rely on the reported count. It
    ''' reads, parses and handles each slot like ReadSMSSME, also watches every reply for
    ''' phone-memory arrival notices, and deletes the slots it read after the loop.
    ''' </summary>
    Private Sub ReadSMSSM30E()
        On Error Resume Next
        Dim MsgChr(100) As String
        Dim i As Integer
        Dim iNext As Integer
        Dim MsgLen As Integer
        Dim MsgCnt As Integer
        MsgCnt = -1
        Dim Ind As Integer
        Dim Str As String
        Dim ch As String
        Dim DelIndex(40) As Integer
        Dim MsgI As Integer
        Dim DelCnt As Integer
        DelCnt = 0
        Str = ""
        System.Windows.Forms.Application.DoEvents()

        ' Each slot gets a fresh reset of the shared fields, so an empty slot carries nothing over
        ' from the previous one.
        For Ind = 29 To 0 Step -1
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""
            SPE.WriteLine("AT+CMGR=" & Ind.ToString & vbCr)
            Str = ""
            For i = 0 To 30
                System.Threading.Thread.Sleep(300)
                Str &= SPE.ReadExisting()
                ' The phone-memory notice is checked on every poll here, so an arrival during the
                ' sweep still ticks chkReadME for the ME pass.
                If Str.Contains("+CMTI: ""ME"",") Then
                    chkReadME.Checked = True
                End If
                If Str.Contains("+CMGR:") AndAlso Str.Contains(vbCrLf & vbCrLf & "OK") Then
                    ' At most 30 slots can be queued and DelIndex has 41, so no growth is needed
                    ' here.
                    DelIndex(DelCnt) = Ind
                    DelCnt = DelCnt + 1
                    Exit For
                ElseIf Str.Contains(vbCrLf & "OK") Then
                    Exit For
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            If Str.Contains("+CMGR:") Then
                On Error GoTo BadMsg
                ch = Str
                If Str.Length > 6 Then
                    MsgI = ch.IndexOf("+CMGR:")
                    ch = ch.Substring(MsgI + 6, ch.Length - MsgI - 6)
                    MsgI = ch.IndexOf(",")
                    msgStat = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(",")
                    msgSentNum = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(",")
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(",")
                    msgSentD = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    MsgI = ch.IndexOf(vbCrLf)
                    msgSentT = ch.Substring(0, MsgI).Trim(Chr(34)).Trim
                    ch = ch.Substring(MsgI + 1, ch.Length - MsgI - 1)
                    ' The body runs up to the blank line before "OK"; only its first line is kept.
                    MsgI = ch.IndexOf(vbCrLf & vbCrLf & "OK")
                    msgSrng = ch.Substring(0, MsgI).Trim(Chr(34)).Trim(vbCr).Trim
                    MsgI = msgSrng.IndexOf(vbCrLf)
                    If MsgI >= 0 Then
                        msgSrng = msgSrng.Substring(0, MsgI).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim(vbCr).Trim
                    End If
                    If msgSrng.Contains("You have recharged") Then
                        Dim Mob, MobF As String
                        Dim Bal As Double
                        Dim Transfered As Double
                        MsgI = msgSrng.IndexOf("EGP to 2")
                        MobF = msgSrng.Substring(MsgI + 8, 11).Trim
                        MsgI = msgSrng.IndexOf("Balance ")
                        Bal = GetNumberFromString(msgSrng.Substring(MsgI + 8, Math.Min(10, msgSrng.Length - MsgI - 8)).Trim(Chr(34)))
                        If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                        'rechargeed
                        MsgI = msgSrng.IndexOf("recharged")
                        Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 9, 8).Trim(Chr(34)))
                        If Len(MobF) >= 11 Then
                            AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                        End If
                    ElseIf msgSrng.Contains("You have successfully transfered") Then
                        Dim Mob, MobF As String
                        Dim Bal As Double
                        Dim Transfered As Double
                        MsgI = msgSrng.IndexOf("EGP to 2")
                        MobF = msgSrng.Substring(MsgI + 8, 11).Trim
                        MsgI = msgSrng.IndexOf("Balance ")
                        Bal = GetNumberFromString(msgSrng.Substring(MsgI + 8, Math.Min(10, msgSrng.Length - MsgI - 8)).Trim)
                        If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                        'transfered
                        MsgI = msgSrng.IndexOf("transfered")
                        Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 10, 8).Trim(Chr(34)))
                        If Len(MobF) >= 11 Then
                            AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                        End If
                    ElseIf msgSrng.Contains("You have successfully received") Then
                        Dim Mob, MobF As String
                        Dim Bal As Double
                        Dim Transfered As Double
                        MsgI = msgSrng.IndexOf("from ")
                        MobF = msgSrng.Substring(MsgI + 6, 11).Trim
                        'received
                        MsgI = msgSrng.IndexOf("received ")
                        Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 9, 8).Trim(Chr(34)))
                        If Len(MobF) >= 10 Then AddImpSms(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                    ElseIf msgSrng.Contains("Recharge failed") Then
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        ' As in ReadSMSSME, decoding is attempted only when none of the English
                        ' markers matched.
                        If publicdic.chkMsgCode(msgSrng) Then
                            Dim BArray() As Byte = publicdic.StrToByteArray(msgSrng)
                            msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(BArray)
                        End If
                        If msgSrng.Contains("تم تحويل") Then
                            Dim Mob, MobF As String
                            Dim Bal As Double
                            Dim Transfered As Double
                            ' This marker has no leading space, so the number starts one character
                            ' past its end, the same as in ExtractMsgE.
                            MsgI = msgSrng.IndexOf("الى ")
                            MobF = msgSrng.Substring(MsgI + 5, 11).Trim
                            MsgI = msgSrng.IndexOf("رصيدك ")
                            Bal = GetNumberFromString(msgSrng.Substring(MsgI + 6, 10).Trim(Chr(34)))
                            If Val(lblBalanceE.Text) > Bal Or Val(lblBalanceE.Text) <= 0 Then lblBalanceE.Text = Bal
                            'rechargeed
                            MsgI = msgSrng.IndexOf("تم تحويل")
                            Transfered = GetNumberFromString(msgSrng.Substring(MsgI + 8, 8).Trim(Chr(34)))
                            If Len(MobF) >= 11 Then
                                AddSmsRep(MobF, msgSentT, msgSrng, Transfered, 3, msgSentD)
                            End If
                        ElseIf msgSrng.Contains("فشلت") Then
                            txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                            lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        End If
                    End If
                End If
            End If
' Clears the pending error so that the next slot's failure can again jump here.
BadMsg:
            On Error GoTo -1
            System.Windows.Forms.Application.DoEvents()
        Next
        On Error Resume Next
        ' Queued slots are deleted after the sweep, 200 ms apart, without reading the replies.
        For Ind = 0 To DelCnt - 1
            SPE.WriteLine("AT+CMGD=" & DelIndex(Ind).ToString & vbCr)
            System.Threading.Thread.Sleep(200)
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

End Class
