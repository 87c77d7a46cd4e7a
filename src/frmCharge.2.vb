' Reads text messages from a GSM modem over a serial port with standard AT commands, parses each
' stored reply, and records the results through the CData object in objDataSHN. ReadSMSMobinil
' starts a pass. ReadSMSMEMobinil lists the phone-memory messages and hands each entry to
' ExtractMsgM. ExtractMsgM fills shared fields (msgStat, msgSentNum, msgSentD, msgSentT, msgSrng),
' matches the body against known English and Arabic reply texts, updates the on-screen counters
' and balance, and calls AddSmsRep or AddImpSms to insert rows. Those inserts normalise the number
' with GetRightTelNum and look up a name with GetClientNameFromNum, so objDataSHN must already
' hold a CData, as Reset creates. cLEARaLLSMS empties both modem storages.
Imports System.IO.Ports
Imports System.Threading

Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces objDataSHN with a new CData for the data file under the application's startup
    ''' folder. Any error is ignored, so objDataSHN keeps its previous value if construction fails.
    ''' </summary>
    Private Sub Reset()
        On Error Resume Next

        objDataSHN = New CData(Application.StartupPath & "\data\mainshahn.tornetra")

    End Sub

    ''' <summary>
    ''' Splits on single spaces and returns the first token VB considers numeric, converted to
    ''' Double. For example, " 25.50 L.E" gives the tokens "", "25.50" and "L.E", so the result is
    ''' 25.5. Empty tokens from repeated spaces are not numeric. Text with no numeric token gives 0.
    ''' </summary>
    Public Function GetNumberFromString(ByVal theString As String) As Double

        Dim numbers() As String

        numbers = theString.Split(" ")
        For Each val As String In numbers
            If IsNumeric(val) Then Return val
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Single quotes in the number are doubled before it goes into the SQL literal. Only the first
    ''' matching phonebook row is used, and a number with no entry gets a fixed Arabic placeholder
    ''' instead of a name.
    ''' </summary>
    Private Function GetClientNameFromNum(ByVal EEnum As String) As String
        objDataBook = objDataSHN.QueryDatabase("SELECT ename FROM phonebook where telnum = '" & _
                                Replace(EEnum, "'", "''") & "'")
        If objDataBook.Rows.Count > 0 Then
            Return CStr(objDataBook.Rows(0)("ename"))
        Else : Return "غير مسجل"
        End If
    End Function


    ''' <summary>
    ''' Brings numbers to an 11-character local form so they match phonebook entries. For example,
    ''' "1012345678" (10 chars, leading 1) becomes "01012345678", and "201012345678" (12 chars,
    ''' leading 2) drops its first character to become "01012345678". Anything else is only trimmed,
    ''' and the length tests run on the untrimmed text.
    ''' </summary>
    Private Function GetRightTelNum(ByVal EEnum As String) As String
        If EEnum.Length = 10 And EEnum(0) = "1" Then
            Return "0" & EEnum
        ElseIf EEnum.Length = 12 And EEnum(0) = "2" Then
            Return EEnum.Substring(1, 11)
        Else : Return EEnum.Trim
        End If
    End Function

    ''' <summary>
    ''' Writes one row to incomesms. etime holds "messageDate - messageTime", while edate holds
    ''' today's date at insert time. ecomp carries whatever the caller passes, which is a new
    ''' balance in one branch and a flag elsewhere. Errors are skipped, so lblSmsC is still
    ''' incremented when the lookup failed.
    ''' </summary>
    Private Sub AddSmsRep(ByVal eeTel As String, ByVal Etime As String, ByVal smstxt As String,
                          ByVal emony As Double, ByVal ecompe As Long, ByVal Edate As String)
        On Error Resume Next

        Dim strSQL As String
        Dim ttlsrybt As Integer = 0

        ' Normalising first means the phonebook lookup and the stored telnum use the same form.
        eeTel = GetRightTelNum(eeTel)

        Dim eename As String = GetClientNameFromNum(eeTel)

        strSQL = "Insert Into incomesms "
        strSQL = strSQL & "(etime,edate,smstxt,emony,ecomp,sheeft,euser,ename,telnum)"
        strSQL = strSQL & "Values ("

        ' The caller's message date and time are joined into the etime column, while edate below
        ' gets the insert date.
        strSQL = strSQL & "'" & Replace(Edate, "'", "''") & " - " & Replace(Etime, "'", "''") & "', "
        ' The literal is Date.Today in month-first invariant format.
        strSQL = strSQL & "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        strSQL = strSQL & "'" & Replace(smstxt, "'", "''") & "', "
        strSQL = strSQL & " " & emony & " , "
        strSQL = strSQL & " " & ecompe & " , "
        strSQL = strSQL & " " & CurrSheeft & " , "
        strSQL = strSQL & "'" & Replace(Usrname, "'", "''") & "' , "
        strSQL = strSQL & "'" & Replace(eename, "'", "''") & "' , "
        strSQL = strSQL & "'" & Replace(eeTel, "'", "''") & "') "

        ' Clearing here means the counter test below sees only the result of the insert command,
        ' not earlier skipped errors.
        Err.Clear()
        objDataSHN.DatabaseCommand(strSQL)
        If Err.Number = 0 Then lblSmsC.Text = Val(lblSmsC.Text) + 1

    End Sub

    ''' <summary>
    ''' Stores a message body in column e2 and the caller's flag in e1, with no number normalisation
    ''' or name lookup.
    ''' </summary>
    Private Sub AddUnKnownSms(ByVal smstxt As String, ByVal ecompe As Long)
        On Error Resume Next

        Dim strSQL As String
        Dim ttlsrybt As Integer = 0

        strSQL = "Insert Into UnknownSms "
        strSQL = strSQL & "(e2,e1)"
        strSQL = strSQL & "Values ("
        strSQL = strSQL & "'" & Replace(smstxt, "'", "''") & "', "
        strSQL = strSQL & " " & ecompe & " ) "
        objDataSHN.DatabaseCommand(strSQL)

    End Sub


    ''' <summary>
    ''' Builds the same row shape as AddSmsRep but into ImpSms, and reports a failure in txtInfo
    ''' instead of counting successes.
    ''' </summary>
    Private Sub AddImpSms(ByVal eeTel As String, ByVal Etime As String, ByVal smstxt As String,
                         ByVal emony As Double, ByVal ecompe As Long, ByVal Edate As String)
        On Error Resume Next

        Dim strSQL As String
        Dim ttlsrybt As Integer = 0


        eeTel = GetRightTelNum(eeTel)

        Dim eename As String = GetClientNameFromNum(eeTel)

        strSQL = "Insert Into ImpSms "
        strSQL = strSQL & "(etime,edate,smstxt,emony,ecomp,sheeft,euser,ename,telnum)"
        strSQL = strSQL & "Values ("
        strSQL = strSQL & "'" & Replace(Edate, "'", "''") & " - " & Replace(Etime, "'", "''") & "', "
        strSQL = strSQL & "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        strSQL = strSQL & "'" & Replace(smstxt, "'", "''") & "', "
        strSQL = strSQL & " " & emony & " , "
        strSQL = strSQL & " " & ecompe & " , "
        strSQL = strSQL & " " & CurrSheeft & " , "
        strSQL = strSQL & "'" & Replace(Usrname, "'", "''") & "' , "
        strSQL = strSQL & "'" & Replace(eename, "'", "''") & "' , "
        strSQL = strSQL & "'" & Replace(eeTel, "'", "''") & "') "

        objDataSHN.DatabaseCommand(strSQL)
        ' Err is not cleared first, so an error raised anywhere earlier in this method, including
        ' the lookup, is shown here too.
        If Err.Number <> 0 Then txtInfo.Text = Err.Description & vbCrLf & txtInfo.Text

    End Sub


    ''' <summary>
    ''' Records a charge row with the current time of day in etime and today's date in edate. Unlike
    ''' the SMS tables, no client name is looked up or stored.
    ''' </summary>
    Private Sub AddChrgRep(ByVal eeTel As String, ByVal smstxt As String,
                           ByVal emony As Double, ByVal ecompe As Long)
        On Error Resume Next

        Dim strSQL As String, ettime As String
        Dim ttlsrybt As Integer = 0

        eeTel = GetRightTelNum(eeTel)
        ettime = TimeOfDay.ToString

        strSQL = "Insert Into incomereps "
        strSQL = strSQL & "(etime,edate,smstxt,emony,ecomp,sheeft,euser,telnum)"
        strSQL = strSQL & "Values ("
        strSQL = strSQL & "'" & Replace(ettime, "'", "''") & "', "
        strSQL = strSQL & "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        strSQL = strSQL & "'" & Replace(smstxt, "'", "''") & "', "
        strSQL = strSQL & " " & emony & " , "
        strSQL = strSQL & " " & ecompe & " , "
        strSQL = strSQL & " " & CurrSheeft & " , "
        strSQL = strSQL & "'" & Replace(Usrname, "'", "''") & "' , "
        strSQL = strSQL & "'" & Replace(eeTel, "'", "''") & "') "

        objDataSHN.DatabaseCommand(strSQL)
        If Err.Number <> 0 Then txtInfo.Text = Err.Description & vbCrLf & txtInfo.Text


    End Sub

    ''' <summary>
    ''' Puts the modem in text mode and deletes message slots 0 to 30 in phone memory ("ME") and
    ''' then in SIM storage ("SM"). Each WriteLine sends a CR plus the port's NewLine. The sleeps
    ''' give the modem time to answer, and DoEvents keeps the form responsive during the roughly ten
    ''' seconds this takes.
    ''' </summary>
    Private Sub cLEARaLLSMS(ByVal EPort As SerialPort)

        EPort.WriteLine("AT+CMGF=1" & Chr(13))

        Thread.Sleep(100)
        txtInfo.Text = "جارى مسح الرسائل" & vbNewLine & txtInfo.Text
        Application.DoEvents()

        EPort.WriteLine("AT+CNMI=1,1,0,0,0" & Chr(13))

        Thread.Sleep(100)
        Application.DoEvents()

        EPort.WriteLine("AT+CPMS=""ME""" & Chr(13))

        Thread.Sleep(150)
        Application.DoEvents()


        ' Indices 0 to 30 give 31 delete commands per storage; slots above 30 are left untouched.
        For lngi As Integer = 0 To 30
            EPort.WriteLine("AT+CMGD=" & lngi.ToString & Chr(13))
            Thread.Sleep(150)
            Application.DoEvents()

        Next

        EPort.WriteLine("AT+CPMS=""SM""" & Chr(13))

        Thread.Sleep(150)

        For lngi As Integer = 0 To 30
            EPort.WriteLine("AT+CMGD=" & lngi.ToString & Chr(13))
            Thread.Sleep(150)
            Application.DoEvents()

        Next

        ' Discards all modem replies that built up during the deletes, so a later read does not
        ' start with stale OK or error lines.
        EPort.ReadExisting()
    End Sub


    ''' <summary>
    ''' Parses one text-mode read reply into the module fields. It returns False when the input is
    ''' 6 characters or shorter, or when an error stops the body matching (the rest of that message
    ''' is then skipped). Every other longer input returns True, including text that no branch
    ''' recognises.
    ''' </summary>
    Private Function ExtractMsgM(ByVal Msgstr As String) As Boolean
        On Error Resume Next

        ' The fields are shared, so they are reset first to keep values from a previous message
        ' from leaking into this one.
        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""
        Dim epos As Integer

        Dim rmsg As String = Msgstr
        If Msgstr.Length > 6 Then

            ' A read reply looks like +CMGR: "status","sender",,"date,time" followed by a new line
            ' and the body. When +CMGR: is absent, the text is treated as a +CMGL: list entry.
            epos = rmsg.IndexOf("+CMGR:")
            Dim isListEntry As Boolean = (epos < 0)
            If isListEntry Then epos = rmsg.IndexOf("+CMGL:")
            rmsg = rmsg.Substring(epos + 6, rmsg.Length - epos - 6)
            ' List entries carry a leading index field, which is skipped.
            If isListEntry Then
                epos = rmsg.IndexOf(",")
                rmsg = rmsg.Substring(epos + 1, rmsg.Length - epos - 1)
            End If

            epos = rmsg.IndexOf(",")
            msgStat = rmsg.Substring(0, epos).Trim("""").Trim
            rmsg = rmsg.Substring(epos + 1, rmsg.Length - epos - 1)

            ' The sender comes out with its quotes trimmed.
            epos = rmsg.IndexOf(",")
            msgSentNum = rmsg.Substring(0, epos).Trim("""").Trim
            rmsg = rmsg.Substring(epos + 1, rmsg.Length - epos - 1)

            ' Skips the empty field between the sender and the timestamp.
            epos = rmsg.IndexOf(",")
            rmsg = rmsg.Substring(epos + 1, rmsg.Length - epos - 1)

            ' The timestamp itself contains a comma, so its date half ends here and its time half
            ' runs to the end of the line.
            epos = rmsg.IndexOf(",")
            msgSentD = rmsg.Substring(0, epos).Trim("""").Trim
            rmsg = rmsg.Substring(epos + 1, rmsg.Length - epos - 1)

            epos = rmsg.IndexOf(vbNewLine)
            msgSentT = rmsg.Substring(0, epos).Trim("""").Trim
            ' Cutting at epos+1 leaves the line feed of the CR LF at the front of rmsg. The later
            ' Trim removes it.
            rmsg = rmsg.Substring(epos + 1, rmsg.Length - epos - 1)

            epos = rmsg.IndexOf(vbNewLine & vbNewLine & "OK")
            If epos < 0 Then epos = rmsg.Length
            ' The body ends before the blank line and OK, or at the end of the entry, and only its
            ' first line is kept.
            msgSrng = rmsg.Substring(0, epos).Trim(Chr(34)).Trim(Chr(13)).Trim
            epos = msgSrng.IndexOf(vbNewLine)
            If epos >= 0 Then
                msgSrng = msgSrng.Substring(0, epos).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim(Chr(13)).Trim
            End If
            ' From here on, an error jumps to BadMsg, so a body whose markers are missing or too
            ' short to cut returns False.
            On Error GoTo BadMsg

            ' Matches a fixed hexadecimal body text and logs a fixed Arabic warning without
            ' storing anything.
            If msgSrng.Contains("0627064806340643002006390644064900200627064406270646062A064706270621002000300020064A0631062C06490020062706440634062D0646002E") Then

                txtInfo.Text = "رصيدكم الحالى للشحن على الطاير قد اوشك على الانتهاء 0 يرجى الشحن." & vbNewLine & txtInfo.Text
                Return True

            ElseIf msgSrng.Contains("Your request cannot be processed at this time") Then

                txtInfo.Text = msgSrng & vbNewLine & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                ' Error replies are stored with the dummy number "000000", no amount and flag 1,
                ' and also raise the error counter.
                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                Return True

            ElseIf msgSrng.Contains("2071:Invalid") Then

                txtInfo.Text = msgSrng & vbNewLine & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                Return True

            ElseIf msgSrng.Contains("210:Transaction number") Then


                ' The number is read as a fixed 11 characters after "L.E to " (7 characters). The
                ' amount is read from the 4 characters after "to recharge" (11 characters). A reply
                ' without these is read as "To recharge <number> ... L.E <amount>".
                epos = msgSrng.IndexOf("L.E to ")
                Dim eenum As String = msgSrng.Substring(epos + 7, 11).Trim
                If epos < 0 Then eenum = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim
                epos = msgSrng.IndexOf("to recharge")
                Dim em As Double = Val(msgSrng.Substring(epos + 11, 4).Trim(Chr(34)))
                If epos < 0 Then em = Val(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 4).Trim(Chr(34)))


                Dim newbalance As Double = 0

                ' The balance starts 11 characters after "balance is" (the marker plus a space)
                ' and runs to the end. Val reads its leading number, so "balance is 1520.5 L.E"
                ' gives 1520.5.
                If msgSrng.Contains("Your new balance is") Then
                    epos = msgSrng.IndexOf("balance is")
                    newbalance = Val(msgSrng.Substring(epos + 11, msgSrng.Length - 11 - epos).Trim(Chr(34)))
                    ' The label only moves down, or is set when it reads zero, negative or
                    ' non-numeric. With 2000 shown, 1520.5 replaces it, while 2500 is ignored.
                    If newbalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newbalance
                    End If

                End If

                ' Only replies yielding a full-length number are stored, and the parsed balance
                ' goes into ecomp here instead of a flag.
                If eenum.Length >= 11 Then

                    AddSmsRep(eenum, msgSentT, msgSrng, em, newbalance, msgSentD)


                End If

                Return True

            ElseIf msgSrng.Contains("Recharging of EGP") Then


                ' The first "To", in any case, is used. The 12-character window is trimmed and
                ' then normalised by GetRightTelNum.
                epos = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                Dim eenum As String = msgSrng.Substring(epos + 2, 12).Trim
                epos = msgSrng.IndexOf("of EGP")
                ' Takes the 6 characters after "of EGP". For example, " 10.00" yields the tokens
                ' "" and "10.00", giving 10.
                Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 6, 6).Trim(Chr(34)))


                Dim newbalance As Double = 0

                If msgSrng.Contains("Your new balance is") Then
                    ' The 14-character marker "balance is EGP" is skipped, and the rest is scanned
                    ' for the first numeric token.
                    epos = msgSrng.IndexOf("balance is EGP")
                    newbalance = GetNumberFromString(msgSrng.Substring(epos + 14, msgSrng.Length - 14 - epos).Trim(Chr(34)))
                    If newbalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newbalance
                    End If

                End If

                If eenum.Length >= 11 Then

                    AddSmsRep(eenum, msgSentT, msgSrng, em, 1, msgSentD)


                End If

                Return True

            ElseIf msgSrng.Contains("8115:Transfer of product") Then


                ' The sender is the 12 characters after "done by". The row goes to ImpSms, so this
                ' branch records incoming transfers.
                epos = msgSrng.IndexOf("done by")
                Dim eenum As String = msgSrng.Substring(epos + 7, 12).Trim
                epos = msgSrng.IndexOf("eTopUp:")
                Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 7, 7).Trim(Chr(34)))


                Dim newbalance As Double = 0

                If msgSrng.Contains("Your new balance ") Then
                    epos = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    newbalance = GetNumberFromString(msgSrng.Substring(epos + 29, msgSrng.Length - 29 - epos).Trim(Chr(34)))

                    ' This branch overwrites the balance label unconditionally, unlike the
                    ' lower-only rule used above.
                    lblBalanceM.Text = newbalance
                End If

                AddImpSms(eenum, msgSentT, msgSrng, em, 1, msgSentD)


                Return True

            ElseIf msgSrng.Contains("Recharging of product(s)") Then


                ' Uses the first lowercase "to " in the body, which must precede the number for
                ' the 12-character window to hold it.
                epos = msgSrng.IndexOf("to ")
                Dim eenum As String = msgSrng.Substring(epos + 3, 12).Trim
                epos = msgSrng.IndexOf("eTopUp:")
                Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 7, 7).Trim(Chr(34)))


                Dim newbalance As Double = 0

                If msgSrng.Contains("Your new balance ") Then
                    epos = msgSrng.IndexOf("is EGP eTopUp:")
                    newbalance = GetNumberFromString(msgSrng.Substring(epos + 14, msgSrng.Length - 14 - epos).Trim(Chr(34)))

                    lblBalanceM.Text = newbalance
                End If

                AddSmsRep(eenum, msgSentT, msgSrng, em, 1, msgSentD)


                Return True


            ElseIf msgSrng.Contains("Transfer request of product(s)") Then


                ' These replies carry no counterpart number, so "0000" is stored with flag 11.
                Dim eenum As String = "0000"
                epos = msgSrng.IndexOf("eTopUp:")
                Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 7, 7).Trim(Chr(34)))


                Dim newbalance As Double = 0

                If msgSrng.Contains("Your new balance ") Then
                    epos = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    newbalance = GetNumberFromString(msgSrng.Substring(epos + 29, msgSrng.Length - 29 - epos).Trim(Chr(34)))

                    lblBalanceM.Text = newbalance
                End If

                AddSmsRep(eenum, msgSentT, msgSrng, em, 11, msgSentD)


                Return True

            Else

                Dim bt1() As Byte
                ' Bodies that chkMsgCode accepts are turned into bytes by StrToByteArray and
                ' decoded as big-endian UTF-16 before the Arabic matching below.
                If chkMsgCode(msgSrng) Then
                    bt1 = StrToByteArray(msgSrng)
                    msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(bt1)
                End If

                ' The number starts 6 characters after the 5-letter marker word, skipping the word
                ' and a space. The amount is scanned from the 7 characters after the 4-letter
                ' charge word. If no number is found, control falls through to the next checks
                ' instead of returning.
                If msgSrng.Contains("لشحن") Then

                    epos = msgSrng.IndexOf("للرقم")
                    Dim eenum As String = msgSrng.Substring(epos + 6, 11).Trim
                    epos = msgSrng.IndexOf("لشحن")
                    Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 4, 7).Trim(Chr(34)))

                    If eenum.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then

                        AddSmsRep(eenum, msgSentT, msgSrng, em, 1, msgSentD)
                        Return True

                    End If

                End If

                If msgSrng.Contains("تم شحن") Then
                    epos = msgSrng.IndexOf("للرقم ")
                    Dim eenum As String = msgSrng.Substring(epos + 6, 11).Trim
                    epos = msgSrng.IndexOf("شحن")
                    Dim em As Double
                    em = GetNumberFromString(msgSrng.Substring(epos + 3, 7).Trim(Chr(34)))

                    epos = msgSrng.IndexOf("رصيدك الجديد")
                    ' The balance runs from just after the 12-character marker up to, but not
                    ' including, the body's last character.
                    Dim newbalance As Double = GetNumberFromString(msgSrng.Substring(epos + 12, msgSrng.Length - 13 - epos).Trim(Chr(34)))
                    If newbalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newbalance
                    End If

                    ' A reply whose number is too short is not returned here, so it is matched
                    ' again by the Arabic checks that follow.
                    If eenum.Length >= 11 Then
                        If msgSrng.Contains("للرقم ") Then AddSmsRep(eenum, msgSentT, msgSrng, em, 1, msgSentD)

                        Return True
                    End If

                End If

                If msgSrng.Contains("تم استقبال مبيعات بمبل") Then

                    epos = msgSrng.IndexOf("رقم ")
                    Dim eenum As String = msgSrng.Substring(epos + 4, 12).Trim
                    epos = msgSrng.IndexOf("eTopUp:")
                    Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 7, 7).Trim(Chr(34)))


                    ' Incoming sales go to ImpSms through AddImpSms, while the outgoing transfer
                    ' in the next branch goes to incomesms.
                    AddImpSms(eenum, msgSentT, msgSrng, em, 1, msgSentD)

                    Return True


                ElseIf msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then

                    epos = msgSrng.IndexOf("لرقم ")
                    Dim eenum As String = msgSrng.Substring(epos + 5, 12).Trim
                    epos = msgSrng.IndexOf("eTopUp:")
                    Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 7, 8).Trim(Chr(34)))

                    AddSmsRep(eenum, msgSentT, msgSrng, em, 1, msgSentD)

                    Return True


                ElseIf msgSrng.Contains("تحويل غير سليمة") Then

                    txtInfo.Text = msgSrng & vbNewLine & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                    ' Arabic error replies are stored with flag 0, where the English error replies
                    ' above use 1.
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)

                    Return True

                ElseIf msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then

                    txtInfo.Text = msgSrng & vbNewLine & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1

                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)


                    Return True

                ElseIf msgSrng.Contains("رصيدك الجديد هو") Then


                    epos = msgSrng.IndexOf("الجديد هو ")
                    Dim newbalance As Double = GetNumberFromString(msgSrng.Substring(epos + 10, 8).Trim(Chr(34)))
                    If newbalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newbalance
                    End If
                    Return True

                ElseIf msgSrng.Contains("رصيدك الجديد") Then

                    epos = msgSrng.IndexOf("eTopUp:")
                    ' The window stops one character before the end of the body, dropping its
                    ' final character.
                    Dim newbalance As Double = Val(GetNumberFromString(msgSrng.Substring(epos + 7, msgSrng.Length - 8 - epos).Trim(Chr(34))))
                    If newbalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newbalance
                    End If
                    Return True

                ElseIf msgSrng.Contains("رصيدك للمنتج") Then

                    epos = msgSrng.IndexOf("eTopUp:")
                    Dim newbalance As Double = Val(GetNumberFromString(msgSrng.Substring(epos + 7, msgSrng.Length - 7 - epos).Trim(Chr(34))))
                    If newbalance < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = newbalance
                    End If
                    Return True

                ElseIf msgSrng.Contains("طلب تحويل للمنتج") Then


                    epos = msgSrng.IndexOf("eTopUp:")
                    ' The amount is scanned from an 8-character window, and the row has no
                    ' counterpart number.
                    Dim em As Double = GetNumberFromString(msgSrng.Substring(epos + 7, 8).Trim(Chr(34)))

                    AddSmsRep("000000", msgSentT, msgSrng, em, 1, msgSentD)


                    Return True

                Else : Application.DoEvents()

                    Return True

                End If

            End If

        Else : Return False

        End If

' Reached only through the error jump set above, so any failed cut ends the parse with False.
BadMsg:
        Return False
    End Function


    ''' <summary>
    ''' Logs the current minute, then always reads SIM storage. Phone memory is read only when
    ''' chkReadME is ticked.
    ''' </summary>
    Private Sub ReadSMSMobinil()

        txtInfo.Text = " جارى معالجة رسائل موبينيل د " & Minute(Now()).ToString & vbNewLine & txtInfo.Text
        Application.DoEvents()

        ReadSMSSMMobinil()

        If chkReadME.Checked Then ReadSMSMEMobinil()

    End Sub

    ''' <summary>
    ''' Lists every phone-memory message in text mode and parses each entry, without deleting any.
    ''' The 2000 ms wait is the only guard that the whole listing has arrived before ReadExisting.
    ''' </summary>
    Private Sub ReadSMSMEMobinil()
        On Error Resume Next

        Dim Msgstr(100) As String, cpgr As Integer = 0, nxt As Integer = 0, lngth As Integer = 0, eui As Integer = -1

        Application.DoEvents()

        SPM.WriteLine("AT+CMGF=1" & Chr(13))

        Thread.Sleep(100)
        SPM.WriteLine("AT+CNMI=1,1,0,0,0" & Chr(13))

        Thread.Sleep(100)
        SPM.WriteLine("AT+CPMS=""ME""" & Chr(13))

        Thread.Sleep(150)
        ' Reads and discards the replies to the setup commands, so the buffer read after the list
        ' command holds only the listing.
        Dim tempstr1 As String = SPM.ReadExisting()
        SPM.WriteLine("AT+CMGl=" & Chr(34) & "ALL" & Chr(34) & Chr(13))

        Thread.Sleep(2000)
        tempstr1 = SPM.ReadExisting()

        Application.DoEvents()
        ' The labels 0 and 1 form a loop that cuts the buffer at each "+CMGL:" occurrence. Each
        ' piece runs up to the next marker, and the last piece omits the final five characters of
        ' the buffer.
        cpgr = tempstr1.IndexOf("+CMGL:", 0)
0:
        If cpgr <> -1 Then
            nxt = tempstr1.IndexOf("+CMGL:", cpgr + 1)
            If nxt = -1 Then
                lngth = tempstr1.Length - cpgr - 5
            Else
                lngth = nxt - cpgr
            End If
            eui = eui + 1
            ' The array starts with 101 slots and grows one slot at a time once more entries
            ' arrive.
            If eui > Msgstr.GetUpperBound(0) Then ReDim Preserve Msgstr(eui)
            Msgstr(eui) = tempstr1.Substring(cpgr, lngth).Trim(Chr(13)).Trim
            If nxt = -1 Then GoTo 1
            cpgr = nxt
            GoTo 0

        End If
1:


        If eui >= 0 Then
            For llng As Integer = 0 To eui
                ' Each entry keeps its +CMGL: prefix, which ExtractMsgM recognises and strips
                ' along with the index field. Its True or False result is not used here.
                ExtractMsgM(Msgstr(llng))
                Application.DoEvents()
            Next
        End If

    End Sub

End Class
