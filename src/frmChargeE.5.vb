Imports System.Text
Imports System.Threading

Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses one "+CMGL:" entry from the modem's text-mode listing into the shared msg* fields,
    ''' deletes that message from storage by its index, then classifies the body by phrase and
    ''' updates the balance label, the report lists or the failure counter. It returns False when
    ''' the header cannot be parsed and True once the message has been deleted and handled,
    ''' including when no phrase matches.
    ''' </summary>
    Private Function ExtractMsgE(ByVal Msgstr As String) As Boolean
        ' Resume Next lets every Substring on a malformed entry fail quietly, and the Err.Number
        ' check below stops the message before anything is deleted.
        On Error Resume Next
        Dim SPos As Integer
        ' The shared message fields are cleared first, so a failed parse leaves empty values
        ' rather than values from the previous message.
        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""
        Dim tmpst As String = Msgstr
        Dim tmpst1 As String
        ' Entries of six characters or fewer cannot hold more than the "+CMGL:" tag, so they fall
        ' through and return False.
        If Msgstr.Length > 6 Then
            ' Skipping six characters drops the "+CMGL:" tag, leaving a header of the form
            ' index,"stat","number",alpha,"date,time".
            tmpst = tmpst.Substring(6, tmpst.Length - 6)
            SPos = tmpst.IndexOf(",")
            tmpst1 = tmpst.Substring(0, SPos)
            msgIndex = Val(tmpst1.Trim)
            tmpst = tmpst.Substring(SPos + 1, tmpst.Length - SPos - 1)
            SPos = tmpst.IndexOf(",")
            msgStat = tmpst.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
            tmpst = tmpst.Substring(SPos + 1, tmpst.Length - SPos - 1)
            SPos = tmpst.IndexOf(",")
            msgSentNum = tmpst.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
            tmpst = tmpst.Substring(SPos + 1, tmpst.Length - SPos - 1)
            SPos = tmpst.IndexOf(",")
            ' This step skips the field between the number and the timestamp without storing it.
            tmpst = tmpst.Substring(SPos + 1, tmpst.Length - SPos - 1)
            SPos = tmpst.IndexOf(",")
            ' The timestamp holds a comma of its own, so the date ends at that comma and the time
            ' runs to the end of the header line.
            msgSentD = tmpst.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
            tmpst = tmpst.Substring(SPos + 1, tmpst.Length - SPos - 1)
            SPos = tmpst.IndexOf(ControlChars.CrLf)
            msgSentT = tmpst.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
            ' SPos points at the CR of the header's CrLf, so the body slice starts on the LF,
            ' which the final Trim removes along with quotes and CRs.
            msgSrng = tmpst.Substring(SPos + 1, tmpst.Length - SPos - 1).Trim(New Char() {Chr(34)}).Trim(New Char() {Chr(13)}).Trim
            ' Only the first line of the body is kept, and every phrase check below runs on that
            ' line.
            SPos = msgSrng.IndexOf(ControlChars.CrLf)
            If (SPos >= 0) Then
                msgSrng = msgSrng.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim.Trim(New Char() {Chr(34)}).Trim(New Char() {Chr(13)}).Trim
            End If
            ' A parse failure stops here, so a malformed entry stays in modem storage and is not
            ' deleted.
            If Err.Number <> 0 Then Return False
            ' From here on, a runtime error jumps to BadMsg and the function returns False, even
            ' though the delete may already have been sent.
            On Error GoTo BadMsg
            ' The message is deleted before its text is classified, so every well-formed entry is
            ' removed whether or not a phrase below matches it.
            SPE.WriteLine("AT+CMGD=" & msgIndex.ToString & ControlChars.Cr)
            Thread.Sleep(100)
            ' Reading after the 100 ms pause drains the delete reply, so it does not mix with the
            ' next command's response.
            Dim rStr As String = SPE.ReadExisting

            Dim Amount As Double
            Dim BAmount As Double
            ' "EGP to 2" is eight characters, so the number slice starts just after that "2" and
            ' takes 11 characters. For example, "EGP to 201000000000" yields "01000000000".
            If (msgSrng.Contains("You have recharged")) Then
                SPos = msgSrng.IndexOf("EGP to 2")
                tmpst1 = msgSrng.Substring(SPos + 8, 11).Trim
                SPos = msgSrng.IndexOf("Balance ")
                ' "Balance " is eight characters. Math.Min keeps the slice at up to 10 characters
                ' without running past the end of the body when the balance is the last thing in
                ' it.
                Amount = GetNumberFromString(msgSrng.Substring(SPos + 8, Math.Min(10, msgSrng.Length - SPos - 8)).Trim)
                ' The label moves only to a lower balance, or when it shows zero or nothing (Val
                ' gives 0). Example: showing 150, a message with 120 sets it to 120, while one
                ' with 200 leaves 150.
                If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                    lblBalanceE.Text = Amount
                End If
                SPos = msgSrng.IndexOf("recharged")
                ' "recharged" is nine characters, so the eight characters after it hold the
                ' recharged amount passed to GetNumberFromString.
                BAmount = GetNumberFromString(msgSrng.Substring(SPos + 9, 8).Trim)
                ' A number shorter than 11 characters means the slice was cut short, so no report
                ' row is added. The balance label may already have changed by this point.
                If Len(tmpst1) >= 11 Then
                    AddSmsRep(tmpst1, msgSentT, msgSrng, BAmount, 3, msgSentD)
                End If
                Return True
            ElseIf (msgSrng.Contains("You have successfully transfered")) Then
                SPos = msgSrng.IndexOf("EGP to 2")
                tmpst1 = msgSrng.Substring(SPos + 8, 11).Trim
                SPos = msgSrng.IndexOf("Balance ")
                Amount = GetNumberFromString(msgSrng.Substring(SPos + 8, Math.Min(10, msgSrng.Length - SPos - 8)).Trim)
                If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                    lblBalanceE.Text = Amount
                End If
                SPos = msgSrng.IndexOf("transfered")
                ' "transfered" is ten characters, hence the offset of 10 before the
                ' eight-character amount slice.
                BAmount = GetNumberFromString(msgSrng.Substring(SPos + 10, 8).Trim(New Char() {Chr(34)}))
                If Len(tmpst1) >= 11 Then
                    AddSmsRep(tmpst1, msgSentT, msgSrng, BAmount, 3, msgSentD)
                End If
                Return True
            ElseIf (msgSrng.Contains("You have successfully received")) Then

                SPos = msgSrng.IndexOf("from ")
                ' The slice starts six characters past "from ", skipping one character after the
                ' five-character marker, and takes 11 characters for the sender's number.
                tmpst1 = msgSrng.Substring(SPos + 6, 11).Trim
                SPos = msgSrng.IndexOf("received ")
                BAmount = GetNumberFromString(msgSrng.Substring(SPos + 9, 8).Trim(New Char() {Chr(34)}))
                ' Received transfers accept a 10-character number and go to AddImpSms, not
                ' AddSmsRep.
                If (Len(tmpst1) >= 10) Then
                    AddImpSms(tmpst1, msgSentT, msgSrng, BAmount, 3, msgSentD)
                End If
                Return True
            ElseIf (msgSrng.Contains("Recharge failed")) Then
                ' Failures bump the counter shown in lblSmsCE. The body is prepended to txtInfo,
                ' so the newest line appears at the top of the log.
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                Application.DoEvents()
                Return True
            Else
                ' When chkMsgCode accepts the body, it is turned into bytes by StrToByteArray and
                ' decoded as big-endian UTF-16, so the Arabic phrases below can match.
                If (chkMsgCode(msgSrng)) Then
                    Dim byt As Byte() = StrToByteArray(msgSrng)
                    msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(byt)
                End If
                If (msgSrng.Contains("تم تحويل")) Then

                    ' The marker "الى " is four characters, and the slice starts five past it,
                    ' skipping one more character before the 11-character number.
                    SPos = msgSrng.IndexOf("الى ")
                    tmpst1 = msgSrng.Substring(SPos + 5, 11).Trim
                    SPos = msgSrng.IndexOf("رصيدك ")
                    ' "رصيدك " is six characters. Unlike the English branches, this slice is a
                    ' fixed 10 characters, so a balance near the end of the body raises an error
                    ' and returns False.
                    Amount = GetNumberFromString(msgSrng.Substring(SPos + 6, 10).Trim)
                    If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                        lblBalanceE.Text = Amount
                    End If
                    SPos = msgSrng.IndexOf("تم تحويل")
                    ' The eight characters of "تم تحويل" are skipped to reach the transferred
                    ' amount.
                    BAmount = GetNumberFromString(msgSrng.Substring(SPos + 8, 8).Trim)
                    If Len(tmpst1) >= 11 Then
                        AddSmsRep(tmpst1, msgSentT, msgSrng, BAmount, 3, msgSentD)
                    End If
                    Return True
                ElseIf (msgSrng.Contains("فشلت")) Then
                    txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                End If
                ' Any body that reaches this point returns True, matched or not, because its
                ' message has already been deleted.
                Return True
            End If
        End If
        ' Reached only when the entry is too short to parse.
        Return False
BadMsg:
        Return False
    End Function

    ''' <summary>
    ''' Starts one processing pass. A status line stamped with the current minute is logged, SIM
    ''' storage is read, and phone storage is read as well when chkReadME is ticked.
    ''' </summary>
    Private Sub ReadSMSE()
        On Error Resume Next
        txtInfo.Text = " جارى معالجة رسائل اتصالات د " & Minute(Now()).ToString & ControlChars.CrLf & txtInfo.Text
        Application.DoEvents()
        ReadSMSSME()
        ' ReadSMSSME ticks chkReadME when it sees a new-message notice for "ME" storage, so the
        ' phone-memory pass can be triggered by the SIM pass just before it.
        If (chkReadME.Checked) Then
            ReadSMSMEE()
        End If
    End Sub

    ''' <summary>
    ''' Lists every message in phone ("ME") storage in one command, splits the reply at each
    ''' "+CMGL:" tag and hands each piece to ExtractMsgE, which deletes it.
    ''' </summary>
    Private Sub ReadSMSMEE()
        On Error Resume Next
        Dim Alltxt(100) As String
        Dim FirstPos As Integer = 0
        Dim SecPos As Integer = 0
        Dim lngth As Integer = 0
        Dim cnt As Integer = -1
        Application.DoEvents()
        ' Text mode (CMGF=1) is required for the quoted-field layout that ExtractMsgE parses. CNMI
        ' asks the modem to report new arrivals as "+CMTI" notices.
        SPE.WriteLine("AT+CMGF=1" & ControlChars.Cr)
        Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" & ControlChars.Cr)
        Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=" & Chr(34) & "ME" & Chr(34) & ControlChars.Cr)
        Thread.Sleep(150)
        ' This read discards the CPMS reply, so the listing read below starts clean.
        Dim St As String = SPE.ReadExisting
        SPE.WriteLine("AT+CMGl=" & Chr(34) & "ALL" & Chr(34) & ControlChars.Cr)
        ' The full listing is expected to arrive within two seconds. Anything later is not part of
        ' St and is left in the port buffer.
        Thread.Sleep(2000)
        St = SPE.ReadExisting
        Application.DoEvents()
        ' Each entry runs from one "+CMGL:" tag up to the next one. The last entry runs to the end
        ' of the response minus its final five characters, where the closing result code follows.
        FirstPos = St.IndexOf("+CMGL:", 0)
        Do Until (FirstPos = -1)
            SecPos = St.IndexOf("+CMGL:", FirstPos + 1)
            If (SecPos = -1) Then
                lngth = St.Length - FirstPos - 5
            Else

                lngth = SecPos - FirstPos
            End If
            cnt += 1
            ' Alltxt starts with 101 slots and grows one slot at a time for longer listings.
            If cnt > Alltxt.GetUpperBound(0) Then ReDim Preserve Alltxt(cnt)
            Alltxt(cnt) = St.Substring(FirstPos, lngth).Trim(New Char() {ControlChars.Cr}).Trim
            If (SecPos = -1) Then Exit Do
            FirstPos = SecPos
        Loop
        If cnt >= 0 Then
            Dim I As Integer
            For I = 0 To cnt
                ' Entries are handled in listing order. A failed parse only leaves that message in
                ' storage and the loop goes on.
                ExtractMsgE(Alltxt(I))
                Application.DoEvents()
            Next
        End If
    End Sub


    ''' <summary>
    ''' Reads SIM ("SM") storage one index at a time with CMGR, classifies each body like
    ''' ExtractMsgE, and deletes the read indexes only after the whole sweep. It then re-queries the
    ''' count and hands off to ReadSMSSM30E if messages remain.
    ''' </summary>
    Private Sub ReadSMSSME()
        Dim j As Integer
        Dim K As Integer

        On Error Resume Next
        Dim Alltxt(100) As String
        Dim FirstPos As Integer = 0
        Dim SecPos As Integer = 0
        Dim lngth As Integer = 0
        Dim cnt As Integer = -1

        Dim st, tmpst1 As String, I As Integer, SPos As Integer
        ' intArr collects the indexes that returned a full message, so deletion can wait until
        ' every read is done.
        Dim intArr(40) As Integer
        Dim intcnt As Integer = 0
        st = ""
        Application.DoEvents()
        SPE.WriteLine("AT+CMGF=1" & ControlChars.Cr)
        Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" & ControlChars.Cr)
        Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & ControlChars.Cr)
        ' Polls up to 31 times at 150 ms for the CPMS reply. Any "+CMTI" notice for phone storage
        ' seen meanwhile ticks chkReadME for the later pass.
        For I = 0 To 30

            Thread.Sleep(150)
            st = SPE.ReadExisting
            If st.Contains("+CMTI: " & Chr(34) & "ME" & Chr(34) & ",") Then
                chkReadME.Checked = True
            End If
            If st.Contains("+CPMS:") Then

                FirstPos = st.IndexOf("+CPMS:", 0)
                If (FirstPos = -1) Then Exit Sub
                ' The three characters after "+CPMS:" hold the used-message count. " 5," trims to
                ' "5" and " 12" to "12", so the count is read as at most two digits.
                j = Val(st.Substring(FirstPos + 6, 3).Trim(New Char() {ControlChars.Cr}).Trim.Trim(New Char() {","c}))
                ' An empty SIM ends the method, and the deletion and re-check steps below are
                ' skipped.
                If (j = 0) Then Exit Sub

                Exit For
            Else
                Application.DoEvents()
            End If
        Next
        If (I > 30) Then
            txtInfo.Text = "خطء فى قراءة عدد الرسائل" & ControlChars.CrLf & txtInfo.Text


        Else
            ' Slots from j-1 down to 0 are read, on the basis that the used count matches the
            ' lowest slot numbers.
            For I = j - 1 To 0 Step -1
                msgIndex = 0
                msgStat = ""
                msgSentNum = ""
                msgSentD = ""
                msgSentT = ""
                msgSrng = ""
                SPE.WriteLine("AT+CMGR=" & I.ToString & ControlChars.Cr)
                st = ""
                For K = 0 To 30
                    Thread.Sleep(300)
                    st &= SPE.ReadExisting
                    ' A read is complete once the "+CMGR:" header and the blank line before "OK"
                    ' have both arrived. A bare "OK" means the slot is empty and it is skipped.
                    If st.Contains("+CMGR:") AndAlso st.Contains(ControlChars.CrLf & ControlChars.CrLf & "OK") Then
                        If intcnt > intArr.GetUpperBound(0) Then ReDim Preserve intArr(intcnt)
                        ' Only fully read slots are recorded, so an empty or timed-out slot is
                        ' never deleted.
                        intArr(intcnt) = I
                        intcnt += 1
                        GoTo a1
                    ElseIf st.Contains(ControlChars.CrLf & "OK") Then
                        GoTo a2
                    Else
                        Application.DoEvents()
                    End If
                Next
                ' If the inner loop runs out without a complete reply, K ends at 31 and the slot
                ' is skipped.
                If K >= 30 Then GoTo a2

a1:
                ' From here, a parse error jumps to BadMsg, which skips the rest of this slot and
                ' still keeps it in intArr for deletion.
                On Error GoTo BadMsg
                tmpst1 = st
                If st.Length > 6 Then
                    ' The CMGR header has no index field, so it starts directly with the status,
                    ' then the number, an unused field and the two-part timestamp.
                    SPos = tmpst1.IndexOf("+CMGR:")
                    tmpst1 = tmpst1.Substring(SPos + 6, tmpst1.Length - SPos - 6)
                    SPos = tmpst1.IndexOf(",")
                    msgStat = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                    tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                    SPos = tmpst1.IndexOf(",")
                    msgSentNum = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                    tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                    SPos = tmpst1.IndexOf(",")
                    tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                    SPos = tmpst1.IndexOf(",")
                    msgSentD = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                    tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                    SPos = tmpst1.IndexOf(ControlChars.CrLf)
                    msgSentT = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                    tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                    ' The body ends before the blank line and "OK" that close the CMGR reply.
                    SPos = tmpst1.IndexOf(ControlChars.CrLf & ControlChars.CrLf & "OK")
                    msgSrng = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim(New Char() {Chr(13)}).Trim
                    SPos = msgSrng.IndexOf(ControlChars.CrLf)
                    If (SPos >= 0) Then
                        msgSrng = msgSrng.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim.Trim(New Char() {Chr(34)}).Trim(New Char() {Chr(13)}).Trim
                    End If
                    Dim tmpSt As String
                    Dim Amount As Double, BAmount As Double
                    ' The classification below repeats ExtractMsgE's branches. Offsets, slice
                    ' lengths and guards are the same unless noted.
                    If (msgSrng.Contains("You have recharged")) Then
                        SPos = msgSrng.IndexOf("EGP to 2")
                        tmpSt = msgSrng.Substring(SPos + 8, 11).Trim
                        SPos = msgSrng.IndexOf("Balance ")
                        Amount = GetNumberFromString(msgSrng.Substring(SPos + 8, Math.Min(10, msgSrng.Length - SPos - 8)).Trim)

                        If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                            lblBalanceE.Text = Amount
                        End If
                        SPos = msgSrng.IndexOf("recharged")
                        BAmount = GetNumberFromString(msgSrng.Substring(SPos + 9, 8).Trim(New Char() {Chr(34)}))
                        If Len(tmpSt) >= 11 Then
                            AddSmsRep(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                        End If

                    ElseIf (msgSrng.Contains("You have successfully transfered")) Then
                        SPos = msgSrng.IndexOf("EGP to 2")
                        tmpSt = msgSrng.Substring(SPos + 8, 11).Trim
                        SPos = msgSrng.IndexOf("Balance ")
                        Amount = GetNumberFromString(msgSrng.Substring(SPos + 8, Math.Min(10, msgSrng.Length - SPos - 8)).Trim)
                        If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                            lblBalanceE.Text = Amount
                        End If
                        SPos = msgSrng.IndexOf("transfered")
                        BAmount = GetNumberFromString(msgSrng.Substring(SPos + 10, 8).Trim(New Char() {Chr(34)}))
                        If Len(tmpSt) >= 11 Then
                            AddSmsRep(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                        End If


                    ElseIf (msgSrng.Contains("You have successfully received")) Then

                        SPos = msgSrng.IndexOf("from ")
                        tmpSt = msgSrng.Substring(SPos + 6, 11).Trim
                        SPos = msgSrng.IndexOf("received ")
                        BAmount = GetNumberFromString(msgSrng.Substring(SPos + 9, 8).Trim(New Char() {Chr(34)}))
                        If (Len(tmpSt) >= 10) Then
                            AddImpSms(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                        End If

                    ElseIf (msgSrng.Contains("Recharge failed")) Then
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                        Application.DoEvents()

                    Else
                        If (chkMsgCode(msgSrng)) Then
                            Dim byt As Byte() = StrToByteArray(msgSrng)
                            msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(byt)
                        End If
                        If (msgSrng.Contains("تم تحويل")) Then
                            ' Here the marker includes a leading space, five characters in all, so
                            ' the offset of six lands in the same place as the five-past-"الى "
                            ' offset in ExtractMsgE.
                            SPos = msgSrng.IndexOf(" الى ")
                            tmpSt = msgSrng.Substring(SPos + 6, 11).Trim
                            SPos = msgSrng.IndexOf("رصيدك ")
                            Amount = GetNumberFromString(msgSrng.Substring(SPos + 6, 10).Trim)
                            If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                                lblBalanceE.Text = Amount
                            End If
                            SPos = msgSrng.IndexOf("تم تحويل")
                            BAmount = GetNumberFromString(msgSrng.Substring(SPos + 8, 8).Trim(New Char() {Chr(34)}))
                            If Len(tmpSt) >= 11 Then
                                AddSmsRep(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                            End If
                        ElseIf (msgSrng.Contains("تم شحن")) Then
                            SPos = msgSrng.IndexOf("للرقم")
                            tmpSt = msgSrng.Substring(SPos + 5, 12).Trim
                            SPos = msgSrng.IndexOf("رصيدك ")
                            Amount = GetNumberFromString(msgSrng.Substring(SPos + 6, 10).Trim)

                            If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                                lblBalanceE.Text = Amount
                            End If
                            SPos = msgSrng.IndexOf("تم شحن")
                            ' "تم شحن" is six characters, hence the offset of six to the
                            ' eight-character amount slice.
                            BAmount = GetNumberFromString(msgSrng.Substring(SPos + 6, 8).Trim)
                            If Len(tmpSt) >= 11 Then
                                AddSmsRep(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                            End If

                        ElseIf (msgSrng.Contains("فشلت")) Then
                            txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                            lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                        End If
                    End If


                Else
a2:

                End If
' Both skipped and failed slots land here.
BadMsg:
                ' On Error GoTo -1 clears the pending error, so a later failure is again routed to
                ' BadMsg rather than raised from inside the handler.
                On Error GoTo -1
                Application.DoEvents()
            Next
            ' Deletion runs with errors ignored, so one failed delete does not stop the rest.
            On Error Resume Next
            For I = 0 To intcnt - 1
                ' Deleting only after all reads keeps slot numbers stable during the sweep. The
                ' 250 ms pause gives the modem time to apply each delete.
                SPE.WriteLine("AT+CMGD=" & intArr(I).ToString & ControlChars.Cr)
                Thread.Sleep(250)
                Application.DoEvents()
            Next

            ' The count is queried again after deletion, polling up to 21 times at 150 ms.
            SPE.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & ControlChars.Cr)
            For I = 0 To 20

                Thread.Sleep(150)
                st = SPE.ReadExisting
                If st.Contains("+CPMS:") Then

                    FirstPos = st.IndexOf("+CPMS:", 0)
                    If (FirstPos = -1) Then Exit Sub
                    j = Val(st.Substring(FirstPos + 6, 3).Trim(New Char() {ControlChars.Cr}).Trim.Trim(New Char() {","c}))
                    If (j = 0) Then
                        Exit For
                    Else
                        ' A nonzero count here means messages sat outside slots 0 to j-1, so the
                        ' fixed 30-slot sweep is run once.
                        ReadSMSSM30E()
                        Exit For
                    End If
                Else
                    Application.DoEvents()
                End If
            Next


        End If

    End Sub
    ''' <summary>
    ''' Sweeps SIM slots 29 down to 0 with the same read, parse, classify and deferred-delete steps
    ''' as ReadSMSSME. It does not check the count afterwards, so it does not call itself again.
    ''' </summary>
    Private Sub ReadSMSSM30E()
        Dim K As Integer
        On Error Resume Next
        Dim Alltxt(100) As String
        Dim FirstPos As Integer = 0
        Dim SecPos As Integer = 0
        Dim lngth As Integer = 0
        Dim cnt As Integer = -1

        Dim st, tmpst1 As String, I As Integer, SPos As Integer
        Dim intArr(40) As Integer
        Dim intcnt As Integer = 0
        st = ""
        Application.DoEvents()
        For I = 29 To 0 Step -1
            msgIndex = 0
            msgStat = ""
            msgSentNum = ""
            msgSentD = ""
            msgSentT = ""
            msgSrng = ""
            SPE.WriteLine("AT+CMGR=" & I.ToString & ControlChars.Cr)
            st = ""
            For K = 0 To 30
                Thread.Sleep(300)
                st &= SPE.ReadExisting
                ' New "+CMTI" notices for phone storage can arrive in the middle of a read, so
                ' they are checked on every poll, not only before the sweep.
                If st.Contains("+CMTI: " & Chr(34) & "ME" & Chr(34) & ",") Then
                    chkReadME.Checked = True
                End If
                If st.Contains("+CMGR:") AndAlso st.Contains(ControlChars.CrLf & ControlChars.CrLf & "OK") Then
                    ' intArr holds 41 entries, which is enough for the 30 slots this sweep can
                    ' record.
                    intArr(intcnt) = I
                    intcnt += 1
                    GoTo a1
                ElseIf st.Contains(ControlChars.CrLf & "OK") Then
                    GoTo a2
                Else
                    Application.DoEvents()
                End If
            Next
            ' This is reached only when no complete reply arrived in 31 polls, so the slot is
            ' skipped.
            GoTo a2

a1:
            On Error GoTo BadMsg
            tmpst1 = st
            If st.Length > 6 Then
                SPos = tmpst1.IndexOf("+CMGR:")
                tmpst1 = tmpst1.Substring(SPos + 6, tmpst1.Length - SPos - 6)
                SPos = tmpst1.IndexOf(",")
                msgStat = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                SPos = tmpst1.IndexOf(",")
                msgSentNum = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                SPos = tmpst1.IndexOf(",")
                tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                SPos = tmpst1.IndexOf(",")
                msgSentD = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                SPos = tmpst1.IndexOf(ControlChars.CrLf)
                msgSentT = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim
                tmpst1 = tmpst1.Substring(SPos + 1, tmpst1.Length - SPos - 1)
                SPos = tmpst1.IndexOf(ControlChars.CrLf & ControlChars.CrLf & "OK")
                msgSrng = tmpst1.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim(New Char() {Chr(13)}).Trim
                SPos = msgSrng.IndexOf(ControlChars.CrLf)
                If (SPos >= 0) Then
                    msgSrng = msgSrng.Substring(0, SPos).Trim(New Char() {Chr(34)}).Trim.Trim(New Char() {Chr(34)}).Trim(New Char() {Chr(13)}).Trim
                End If
                Dim tmpSt As String
                Dim Amount As Double, BAmount As Double
                If (msgSrng.Contains("You have recharged")) Then
                    SPos = msgSrng.IndexOf("EGP to 2")
                    tmpSt = msgSrng.Substring(SPos + 8, 11).Trim
                    SPos = msgSrng.IndexOf("Balance ")
                    ' Quotes rather than whitespace are trimmed from this balance slice before
                    ' GetNumberFromString reads it.
                    Amount = GetNumberFromString(msgSrng.Substring(SPos + 8, Math.Min(10, msgSrng.Length - SPos - 8)).Trim(New Char() {Chr(34)}))

                    If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                        lblBalanceE.Text = Amount
                    End If
                    SPos = msgSrng.IndexOf("recharged")
                    BAmount = GetNumberFromString(msgSrng.Substring(SPos + 9, 8).Trim(New Char() {Chr(34)}))
                    If Len(tmpSt) >= 11 Then
                        AddSmsRep(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                    End If

                ElseIf (msgSrng.Contains("You have successfully transfered")) Then
                    SPos = msgSrng.IndexOf("EGP to 2")
                    tmpSt = msgSrng.Substring(SPos + 8, 11).Trim
                    SPos = msgSrng.IndexOf("Balance ")
                    Amount = GetNumberFromString(msgSrng.Substring(SPos + 8, Math.Min(10, msgSrng.Length - SPos - 8)).Trim)
                    If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                        lblBalanceE.Text = Amount
                    End If
                    SPos = msgSrng.IndexOf("transfered")
                    BAmount = GetNumberFromString(msgSrng.Substring(SPos + 10, 8).Trim(New Char() {Chr(34)}))
                    If Len(tmpSt) >= 11 Then
                        AddSmsRep(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                    End If

                ElseIf (msgSrng.Contains("You have successfully received")) Then

                    SPos = msgSrng.IndexOf("from ")
                    tmpSt = msgSrng.Substring(SPos + 6, 11).Trim
                    SPos = msgSrng.IndexOf("received ")
                    BAmount = GetNumberFromString(msgSrng.Substring(SPos + 9, 8).Trim(New Char() {Chr(34)}))
                    If (Len(tmpSt) >= 10) Then
                        AddImpSms(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                    End If

                ElseIf (msgSrng.Contains("Recharge failed")) Then
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                    Application.DoEvents()

                Else
                    If (chkMsgCode(msgSrng)) Then
                        Dim byt As Byte() = StrToByteArray(msgSrng)
                        msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(byt)
                    End If
                    If (msgSrng.Contains("تم تحويل")) Then
                        SPos = msgSrng.IndexOf("الى ")
                        tmpSt = msgSrng.Substring(SPos + 5, 11).Trim
                        SPos = msgSrng.IndexOf("رصيدك ")
                        Amount = GetNumberFromString(msgSrng.Substring(SPos + 6, 10).Trim(New Char() {Chr(34)}))
                        If (Val(lblBalanceE.Text) > Amount) Or (Val(lblBalanceE.Text) <= 0) Then
                            lblBalanceE.Text = Amount
                        End If
                        SPos = msgSrng.IndexOf("تم تحويل")
                        BAmount = GetNumberFromString(msgSrng.Substring(SPos + 8, 8).Trim(New Char() {Chr(34)}))
                        If Len(tmpSt) >= 11 Then
                            AddSmsRep(tmpSt, msgSentT, msgSrng, BAmount, 3, msgSentD)
                        End If
                    ElseIf (msgSrng.Contains("فشلت")) Then
                        txtInfo.Text = msgSrng & ControlChars.CrLf & txtInfo.Text
                        lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    End If
                End If


            Else
a2:

            End If
' As in ReadSMSSME, the error state is cleared on every iteration, so the next slot's failures are
' caught again.
BadMsg:
            On Error GoTo -1
            Application.DoEvents()
        Next
        On Error Resume Next
        ' Recorded slots are deleted 200 ms apart, only after the whole sweep has been read.
        For I = 0 To intcnt - 1
            SPE.WriteLine("AT+CMGD=" & intArr(I).ToString & ControlChars.Cr)
            Thread.Sleep(200)
            Application.DoEvents()
        Next

    End Sub

End Class
