' Reads SMS replies from a GSM modem over a serial port using text-mode AT commands. It sorts each
' reply by fixed English and Arabic phrases and records what it finds in database tables, the
' form's labels and the txtInfo log, where the newest line is always put first. ReadSMSMobinil
' calls ReadSMSSMMobinil, then ReadSMSMEMobinil when chkReadME is checked. ReadSMSMEMobinil lists
' the stored messages, splits the listing at each "+CMGL:" marker and passes each entry to
' ExtractMsgM. ExtractMsgM fills the form fields msgStat, msgSentNum, msgSentD, msgSentT and
' msgSrng, then records the message through AddSmsRep or AddImpSms. Commands are paced by fixed
' sleeps, and replies are read only where ReadExisting is called.
Imports System
Imports System.Data
Imports System.IO.Ports
Imports Microsoft.VisualBasic
Imports System.Threading


Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores a message body in UnknownSms: the text goes to column e2 and ecompe to e1. Single
    ''' quotes are doubled so the text stays one SQL string literal. Errors are suppressed, so a
    ''' failed insert is silent.
    ''' </summary>
    Private Sub AddUnKnownSms(ByVal smstxt As String, ByVal ecompe As Long)
        On Error Resume Next
        Dim sqlstr As String
        Dim tmpInt As Integer = 0

        sqlstr = "Insert Into UnknownSms "
        sqlstr = sqlstr & "(e2,e1)"
        sqlstr = sqlstr & "Values ("

        sqlstr = sqlstr & "'" & Replace(smstxt, "'", "''") & "', "

        sqlstr = sqlstr & " " & ecompe & " ) "

        objDataSHN.DatabaseCommand(sqlstr)
    End Sub
    ''' <summary>
    ''' Stores a message as a row in ImpSms after normalising the number with GetRightTelNum and
    ''' looking up the client name for it.
    ''' </summary>
    Private Sub AddImpSms(ByVal eeTel As String, ByVal Etime As String, ByVal smstxt As String, ByVal emony As Double, ByVal ecompe As Long, ByVal Edate As String)
        On Error Resume Next
        Dim sqlstr As String
        Dim Ename As String
        Dim tmpInt As Integer = 0

        eeTel = GetRightTelNum(eeTel)
        Ename = GetClientNameFromNum(eeTel)


        sqlstr = "Insert Into ImpSms "
        sqlstr = sqlstr & "(etime,edate,smstxt,emony,ecomp,sheeft,euser,ename,telnum)"
        sqlstr = sqlstr & "Values ("

        ' The etime column gets the message's own date and time joined as "date - time". The edate
        ' column below gets the day the row is written, not the day the message was sent.
        sqlstr = sqlstr & "'" & Replace(Edate, "'", "''") & " - " & Replace(Etime, "'", "''") & "', "
        ' This is a #-delimited date literal in month/day/year order. It is formatted with the
        ' invariant culture so local regional settings cannot reorder or translate it.
        sqlstr = sqlstr & "#" & DateTime.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        sqlstr = sqlstr & "'" & Replace(smstxt, "'", "''") & "', "

        sqlstr = sqlstr & " " & emony & " , "

        sqlstr = sqlstr & " " & ecompe & " , "

        sqlstr = sqlstr & " " & publicdic.CurrSheeft & " , "

        sqlstr = sqlstr & "'" & Replace(publicdic.Usrname, "'", "''") & "' , "

        sqlstr = sqlstr & "'" & Replace(Ename, "'", "''") & "' , "
        sqlstr = sqlstr & "'" & Replace(eeTel, "'", "''") & "') "

        objDataSHN.DatabaseCommand(sqlstr)
        ' Err keeps the first error raised anywhere since On Error Resume Next. A failure in
        ' GetRightTelNum or GetClientNameFromNum is therefore reported here as well, and the row
        ' may still be written.
        If Err.Number <> 0 Then txtInfo.Text = Err.Description & vbCrLf & txtInfo.Text
    End Sub
    ''' <summary>
    ''' Same insert pattern as AddImpSms, but into incomereps and without a client name. The etime
    ''' value is the clock time when the row is written, not the message's send time.
    ''' </summary>
    Private Sub AddChrgRep(ByVal eeTel As String, ByVal smstxt As String, ByVal emony As Double, ByVal ecompe As Long)
        On Error Resume Next
        Dim ETime As String
        Dim sqlstr As String
        Dim tmpInt As Integer = 0

        eeTel = GetRightTelNum(eeTel)

        ETime = TimeOfDay.ToString()

        sqlstr = "Insert Into incomereps "
        sqlstr = sqlstr & "(etime,edate,smstxt,emony,ecomp,sheeft,euser,telnum)"
        sqlstr = sqlstr & "Values ("

        sqlstr = sqlstr & "'" & ETime & "', "
        sqlstr = sqlstr & "#" & DateTime.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        sqlstr = sqlstr & "'" & Replace(smstxt, "'", "''") & "', "

        sqlstr = sqlstr & " " & emony & " , "

        sqlstr = sqlstr & " " & ecompe & " , "

        sqlstr = sqlstr & " " & publicdic.CurrSheeft & " , "

        sqlstr = sqlstr & "'" & Replace(publicdic.Usrname, "'", "''") & "' , "

        sqlstr = sqlstr & "'" & Replace(eeTel, "'", "''") & "') "

        objDataSHN.DatabaseCommand(sqlstr)
        If Err.Number <> 0 Then txtInfo.Text = Err.Description & vbCrLf & txtInfo.Text
    End Sub
    ''' <summary>
    ''' Empties message storage on the given port. It switches to text mode, selects phone memory
    ''' ("ME") and deletes indices 0 to 30, then does the same for SIM memory ("SM"). Messages
    ''' stored above index 30 are not touched. Replies are not checked, so a delete that the modem
    ''' rejects goes unnoticed.
    ''' </summary>
    Private Sub cLEARaLLSMS(ByVal EPort As SerialPort)
        Dim i As Integer
        ' WriteLine adds the port's own NewLine after the vbCr. Each sleep gives the modem time to
        ' handle a command before the next one is sent.
        EPort.WriteLine("AT+CMGF=1" & vbCr)
        Thread.Sleep(100)

        txtInfo.Text = "جارى مسح الرسائل" & vbCrLf & txtInfo.Text
        Application.DoEvents()

        EPort.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        Thread.Sleep(100)
        Application.DoEvents()

        EPort.WriteLine("AT+CPMS=" & Chr(34) & "ME" & Chr(34) & vbCr)
        Thread.Sleep(150)
        Application.DoEvents()

        For i = 0 To 30
            EPort.WriteLine("AT+CMGD=" & i.ToString() & vbCr)
            Thread.Sleep(150)
            Application.DoEvents()
        Next

        EPort.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & vbCr)
        Thread.Sleep(150)

        For i = 0 To 30
            EPort.WriteLine("AT+CMGD=" & i.ToString() & vbCr)
            Thread.Sleep(150)
            Application.DoEvents()
        Next
        ' Discards every reply that built up during the deletes, so the next read on this port
        ' sees only new output.
        EPort.ReadExisting()
    End Sub
    ''' <summary>
    ''' Parses one +CMGR or +CMGL entry. It cuts the header into status, sender number, date and
    ''' time, and keeps the first line of the body in msgSrng. It then tests phrases in a fixed
    ''' order, and the first match decides how the message is recorded.
    ''' </summary>
    Private Function ExtractMsgM(ByVal Msgstr As String) As Boolean
        ' With On Error Resume Next, a missing marker (IndexOf = -1) or text too short for a
        ' fixed-width Substring does not stop the header cut. The failing statement is skipped
        ' and its variable keeps its earlier value. A failed cut in the body returns False,
        ' skipping the rest of the message.
        On Error Resume Next

        Dim i As Integer
        Dim tmpstr As String
        ' The fields are reset first, so a header cut that fails cannot leave values from the
        ' previous message in them.
        msgIndex = 0
        msgStat = ""
        msgSentNum = ""
        msgSentD = ""
        msgSentT = ""
        msgSrng = ""

        tmpstr = Msgstr

        ' Text of 6 characters or fewer, or a body whose cut fails, returns False; every other
        ' message returns True, recognised or not.
        If Msgstr.Length > 6 Then
            i = tmpstr.IndexOf("+CMGR:")
            Dim isListEntry As Boolean = (i < 0)
            ' A +CMGL header starts with the message index, which +CMGR lacks. That index is cut
            ' off so both forms continue from the status field.
            If isListEntry Then i = tmpstr.IndexOf("+CMGL:")
            tmpstr = tmpstr.Substring(i + 6, (tmpstr.Length - i - 6))
            If isListEntry Then
                i = tmpstr.IndexOf(",")
                tmpstr = tmpstr.Substring(i + 1, (tmpstr.Length - i - 1))
            End If

            ' Example header after the marker: "REC READ","<num>","","yy/MM/dd,hh:mm:ss+zz". The
            ' timestamp holds a comma, so the fourth cut yields the date and the text up to the
            ' line break yields the time. The third cut skips the empty alpha field.
            i = tmpstr.IndexOf(",")
            msgStat = tmpstr.Substring(0, i).Trim(Chr(34)).Trim
            tmpstr = tmpstr.Substring(i + 1, (tmpstr.Length - i - 1))

            i = tmpstr.IndexOf(",")
            msgSentNum = tmpstr.Substring(0, i).Trim(Chr(34)).Trim
            tmpstr = tmpstr.Substring(i + 1, (tmpstr.Length - i - 1))

            i = tmpstr.IndexOf(",")
            tmpstr = tmpstr.Substring(i + 1, (tmpstr.Length - i - 1))

            i = tmpstr.IndexOf(",")
            msgSentD = tmpstr.Substring(0, i).Trim(Chr(34)).Trim
            tmpstr = tmpstr.Substring(i + 1, (tmpstr.Length - i - 1))

            i = tmpstr.IndexOf(vbCrLf)
            msgSentT = tmpstr.Substring(0, i).Trim(Chr(34)).Trim
            ' This cut leaves the LF of the line break at the start of the body. The final Trim
            ' below removes it.
            tmpstr = tmpstr.Substring(i + 1, (tmpstr.Length - i - 1))

            ' The body ends at the blank line before the final OK, or at the end of the entry, and
            ' only its first line is kept.
            i = tmpstr.IndexOf(vbCrLf & vbCrLf & "OK")
            If i < 0 Then i = tmpstr.Length
            msgSrng = tmpstr.Substring(0, i).Trim(Chr(34)).Trim(vbCr).Trim

            i = msgSrng.IndexOf(vbCrLf)
            If i >= 0 Then
                msgSrng = msgSrng.Substring(0, i).Trim(Chr(34)).Trim.Trim(Chr(34)).Trim(vbCr).Trim
            End If
            On Error GoTo BadMsg

            If msgSrng.Contains("Your request cannot be processed at this time") Then
                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                ' lblSmsCE counts the error replies seen. Val reads a blank label as 0.
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                Return True
            ElseIf msgSrng.Contains("2071:Invalid") Then

                txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                AddSmsRep("000000", msgSentT, msgSrng, 0, 1, msgSentD)
                Return True
            ElseIf msgSrng.Contains("210:Transaction number") Then

                Dim toph As Double
                Dim toPhoneNumber As String
                Dim BalanceM As Double
                ' Example: in "... to recharge 100 L.E ...", the four characters after "to
                ' recharge" are " 100", and Val gives 100.
                i = msgSrng.IndexOf("L.E to ")
                ' Exactly 11 characters after "L.E to " are taken as the number; the other
                ' branches take 12 and trim. A reply without "L.E to" is read as
                ' "To recharge <number> ... L.E <amount>".
                toPhoneNumber = msgSrng.Substring(i + 7, 11).Trim
                If i < 0 Then toPhoneNumber = msgSrng.Substring(msgSrng.IndexOf("To recharge ") + 12, 11).Trim

                i = msgSrng.IndexOf("to recharge")
                toph = Val(msgSrng.Substring(i + 11, 4).Trim(Chr(34)))
                If i < 0 Then toph = Val(msgSrng.Substring(msgSrng.IndexOf("L.E ") + 4, 4).Trim(Chr(34)))

                BalanceM = 0
                If msgSrng.Contains("Your new balance is") Then
                    i = msgSrng.IndexOf("balance is")
                    ' Val reads the leading number and stops at the first character that is not
                    ' part of it. Example: " 450.75 L.E." gives 450.75.
                    BalanceM = Val(msgSrng.Substring(i + 11, (msgSrng.Length - 11 - i)).Trim(Chr(34)))

                    ' The label is replaced only by a lower balance, or when it shows zero or
                    ' less, so it keeps the lowest balance seen. Example: with 500 shown, 450
                    ' replaces it, but a later 600 leaves 450.
                    If BalanceM < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = BalanceM
                    End If
                End If

                If toPhoneNumber.Length >= 11 Then
                    AddSmsRep(toPhoneNumber, msgSentT, msgSrng, toph, BalanceM, msgSentD)
                End If
                Return True
            ElseIf msgSrng.Contains("Recharging of EGP") Then

                Dim toPhoneNumber As String
                Dim toph As Double
                Dim BalanceM As Double
                ' This finds the first "to" in any letter case. The 12 characters after it are
                ' taken as the number, and Trim drops surrounding spaces.
                i = msgSrng.IndexOf("To", System.StringComparison.OrdinalIgnoreCase)
                toPhoneNumber = msgSrng.Substring(i + 2, 12).Trim

                i = msgSrng.IndexOf("of EGP")
                toph = GetNumberFromString(msgSrng.Substring(i + 6, 6).Trim(Chr(34)))

                BalanceM = 0
                If msgSrng.Contains("Your new balance is") Then
                    i = msgSrng.IndexOf("balance is EGP")
                    BalanceM = GetNumberFromString(msgSrng.Substring(i + 14, (msgSrng.Length - 14 - i)).Trim(Chr(34)))
                    If BalanceM < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = BalanceM
                    End If
                End If

                If toPhoneNumber.Length >= 11 Then
                    AddSmsRep(toPhoneNumber, msgSentT, msgSrng, toph, 1, msgSentD)
                End If
                Return True
            ElseIf msgSrng.Contains("8115:Transfer of product") Then

                Dim toPhoneNumber As String
                Dim toph As Double
                Dim BalanceM As Double
                i = msgSrng.IndexOf("done by")
                toPhoneNumber = msgSrng.Substring(i + 7, 12).Trim

                i = msgSrng.IndexOf("eTopUp:")
                toph = GetNumberFromString(msgSrng.Substring(i + 7, 7).Trim(Chr(34)))

                BalanceM = 0
                If msgSrng.Contains("Your new balance ") Then
                    i = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    BalanceM = GetNumberFromString(msgSrng.Substring(i + 29, (msgSrng.Length - 29 - i)).Trim(Chr(34)))
                    ' Unlike the branches above, this branch and the next two overwrite the
                    ' balance label with whatever balance the reply holds.
                    lblBalanceM.Text = BalanceM
                End If
                AddImpSms(toPhoneNumber, msgSentT, msgSrng, toph, 1, msgSentD)
                Return True
            ElseIf msgSrng.Contains("Recharging of product(s)") Then

                Dim toPhoneNumber As String
                Dim toph As Double
                Dim BalanceM As Double
                i = msgSrng.IndexOf("to ")
                toPhoneNumber = msgSrng.Substring(i + 3, 12).Trim

                i = msgSrng.IndexOf("eTopUp:")
                toph = GetNumberFromString(msgSrng.Substring(i + 7, 7).Trim(Chr(34)))

                BalanceM = 0
                If msgSrng.Contains("Your new balance ") Then
                    i = msgSrng.IndexOf("is EGP eTopUp:")
                    BalanceM = GetNumberFromString(msgSrng.Substring(i + 14, (msgSrng.Length - 14 - i)).Trim(Chr(34)))
                    lblBalanceM.Text = BalanceM
                End If
                AddSmsRep(toPhoneNumber, msgSentT, msgSrng, toph, 1, msgSentD)
                Return True
            ElseIf msgSrng.Contains("Transfer request of product(s)") Then
                Dim toPhoneNumber As String
                Dim toph As Double
                Dim BalanceM As Double
                ' The reply carries no customer number, so "0000" is stored in its place.
                toPhoneNumber = "0000"

                i = msgSrng.IndexOf("eTopUp:")
                toph = GetNumberFromString(msgSrng.Substring(i + 7, 7).Trim(Chr(34)))

                BalanceM = 0
                If msgSrng.Contains("Your new balance ") Then
                    i = msgSrng.IndexOf("balance of product(s) eTopUp:")
                    BalanceM = GetNumberFromString(msgSrng.Substring(i + 29, (msgSrng.Length - 29 - i)).Trim(Chr(34)))
                    lblBalanceM.Text = BalanceM
                End If
                AddSmsRep(toPhoneNumber, msgSentT, msgSrng, toph, 11, msgSentD)
                Return True
            Else
                Dim retByteArr() As Byte

                ' When publicdic.chkMsgCode accepts the body, publicdic.StrToByteArray turns it
                ' into bytes and those bytes are read as big-endian UTF-16. The Arabic phrase
                ' tests below therefore see decoded text.
                If publicdic.chkMsgCode(msgSrng) Then
                    retByteArr = publicdic.StrToByteArray(msgSrng)
                    msgSrng = System.Text.Encoding.BigEndianUnicode.GetString(retByteArr)
                End If

                ' A match here returns only if a number was cut out and the number phrase is
                ' present. Otherwise the message goes on to the checks below.
                If msgSrng.Contains("لشحن") Then
                    Dim toph As Double
                    Dim toPhoneNumber As String
                    i = msgSrng.IndexOf("للرقم")
                    toPhoneNumber = msgSrng.Substring(i + 6, 11).Trim

                    i = msgSrng.IndexOf("لشحن")
                    toph = GetNumberFromString(msgSrng.Substring(i + 4, 7).Trim(Chr(34)))
                    If toPhoneNumber.Length >= 11 AndAlso msgSrng.Contains("للرقم") Then
                        AddSmsRep(toPhoneNumber, msgSentT, msgSrng, toph, 1, msgSentD)
                        Return True
                    End If
                End If
                If msgSrng.Contains("تم شحن") Then

                    Dim toPhoneNumber As String
                    Dim toph As Double
                    Dim BalanceM As Double
                    i = msgSrng.IndexOf("للرقم ")
                    toPhoneNumber = msgSrng.Substring(i + 6, 11).Trim

                    i = msgSrng.IndexOf("شحن")
                    toph = GetNumberFromString(msgSrng.Substring(i + 3, 7).Trim(Chr(34)))

                    i = msgSrng.IndexOf("رصيدك الجديد")
                    ' The length Length - 13 - i drops the last character of the message from the
                    ' balance text.
                    BalanceM = GetNumberFromString(msgSrng.Substring(i + 12, (msgSrng.Length - 13 - i)).Trim(Chr(34)))
                    If BalanceM < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = BalanceM
                    End If

                    If toPhoneNumber.Length >= 11 Then
                        If msgSrng.Contains("للرقم ") Then AddSmsRep(toPhoneNumber, msgSentT, msgSrng, toph, 1, msgSentD)
                        Return True
                    End If
                End If
                If msgSrng.Contains("تم استقبال مبيعات بمبل") Then
                    Dim toPhoneNumber As String
                    Dim toph As Double
                    i = msgSrng.IndexOf("رقم ")
                    toPhoneNumber = msgSrng.Substring(i + 4, 12).Trim
                    i = msgSrng.IndexOf("eTopUp:")
                    toph = GetNumberFromString(msgSrng.Substring(i + 7, 7).Trim(Chr(34)))

                    AddImpSms(toPhoneNumber, msgSentT, msgSrng, toph, 1, msgSentD)
                    Return True
                End If
                If msgSrng.Contains("عملية تحويل مبيعات بمبلغ") Then
                    Dim toPhoneNumber As String
                    Dim toph As Double
                    i = msgSrng.IndexOf("لرقم ")
                    toPhoneNumber = msgSrng.Substring(i + 5, 12).Trim
                    i = msgSrng.IndexOf("eTopUp:")
                    toph = GetNumberFromString(msgSrng.Substring(i + 7, 8).Trim(Chr(34)))
                    AddSmsRep(toPhoneNumber, msgSentT, msgSrng, toph, 1, msgSentD)
                    Return True
                End If

                If msgSrng.Contains("تحويل غير سليمة") Then

                    txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                    Return True
                End If
                If msgSrng.Contains("لا يمكن تنفيذ طلبك في هذا الوقت") Then

                    txtInfo.Text = msgSrng & vbCrLf & txtInfo.Text
                    lblSmsCE.Text = Val(lblSmsCE.Text) + 1
                    AddSmsRep("000000", msgSentT, msgSrng, 0, 0, msgSentD)
                    Return True
                End If
                ' This more specific balance phrase is tested before the shorter one below. The
                ' shorter one would also match it and would cut the number after "eTopUp:"
                ' instead.
                If msgSrng.Contains("رصيدك الجديد هو") Then
                    Dim BalanceM As Double
                    i = msgSrng.IndexOf("الجديد هو ")
                    BalanceM = GetNumberFromString(msgSrng.Substring(i + 10, 8).Trim(Chr(34)))
                    If BalanceM < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = BalanceM
                    End If

                    Return True
                End If
                If msgSrng.Contains("رصيدك الجديد") Then

                    Dim BalanceM As Double

                    i = msgSrng.IndexOf("eTopUp:")
                    ' As in the balance cut above, the last character of the message is left out.
                    BalanceM = Val(GetNumberFromString(msgSrng.Substring(i + 7, (msgSrng.Length - 8 - i)).Trim(Chr(34))))

                    If BalanceM < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = BalanceM
                    End If
                    Return True
                End If
                If msgSrng.Contains("رصيدك للمنتج") Then
                    Dim BalanceM As Double

                    i = msgSrng.IndexOf("eTopUp:")
                    BalanceM = Val(GetNumberFromString(msgSrng.Substring(i + 7, (msgSrng.Length - 7 - i)).Trim(Chr(34))))

                    If BalanceM < Val(lblBalanceM.Text) Or Val(lblBalanceM.Text) <= 0 Then
                        lblBalanceM.Text = BalanceM
                    End If
                    Return True
                End If
                If msgSrng.Contains("طلب تحويل للمنتج") Then

                    Dim toph As Double
                    i = msgSrng.IndexOf("eTopUp:")
                    toph = GetNumberFromString(msgSrng.Substring(i + 7, 8).Trim(Chr(34)))

                    AddSmsRep("000000", msgSentT, msgSrng, toph, 1, msgSentD)
                    Return True
                End If
            End If

            ' Only bodies that match none of the phrases reach here. They are not stored anywhere,
            ' and True is still returned.
            Application.DoEvents()
            Return True
        Else
            Return False
        End If

BadMsg:
        Return False
    End Function
    ''' <summary>
    ''' The log line is marked with the current minute, so repeated runs can be told apart. Phone
    ''' storage is read only when chkReadME is checked.
    ''' </summary>
    Private Sub ReadSMSMobinil()

        txtInfo.Text = " جارى معالجة رسائل موبينيل د " & Minute(Now()).ToString() & vbCrLf & txtInfo.Text
        Application.DoEvents()

        ReadSMSSMMobinil()
        If chkReadME.Checked = True Then

            ReadSMSMEMobinil()
        End If
    End Sub
    ''' <summary>
    ''' Reads every message from phone storage on SPM, sends a fixed USSD request, then parses the
    ''' listed messages one by one. Parse failures are ignored under On Error Resume Next.
    ''' </summary>
    Private Sub ReadSMSMEMobinil()
        On Error Resume Next

        Dim teststr(100) As String
        Dim FullStr_30 As String

        Dim start_30 As Integer = 0
        Dim last_30 As Integer = 0
        Dim length_30 As Integer = 0
        Dim i As Integer = -1

        Application.DoEvents()

        SPM.WriteLine("AT+CMGF=1" & vbCr)
        Thread.Sleep(100)

        SPM.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        Thread.Sleep(100)

        Dim ussdstr As String

        SPM.WriteLine("AT+CPMS=" & Chr(34) & "ME" & Chr(34) & vbCr)
        Thread.Sleep(150)
        ' The reply to the storage select is read and thrown away, so the next read holds only the
        ' listing.
        FullStr_30 = SPM.ReadExisting

        SPM.WriteLine("AT+CMGl=" & Chr(34) & "ALL" & Chr(34) & vbCr)
        ' The listing gets a two-second wait. Output that arrives later is missed by this read.
        Thread.Sleep(2000)
        FullStr_30 = SPM.ReadExisting

        ussdstr = "#100*5*8*1*2#"

        ussdstr = publicdic.Encode7Bit(ussdstr)

        ' The request goes out as AT+CUSD with result presentation 1 and coding scheme 15. The
        ' string passed is the result of publicdic.Encode7Bit.
        ussdstr = "AT+CUSD=1," & Chr(34) & ussdstr & Chr(34) & ",15"
        SPM.WriteLine(ussdstr & vbCr)
        Thread.Sleep(1000)
        ' Reading the USSD reply here takes it off the port buffer, so it does not mix into later
        ' reads.
        ussdstr = SPM.ReadExisting

        Application.DoEvents()

        start_30 = FullStr_30.IndexOf("+CMGL:", 0)

        ' Each entry runs from one "+CMGL:" to the next. Example: markers at 2 and 60 in an
        ' 80-character listing give entry 0 from 2 with length 58, and entry 1 from 60 with length
        ' 80 - 60 - 5 = 15. The last entry is therefore cut five characters short of the end of
        ' the listing.
        Do While start_30 <> -1
            last_30 = FullStr_30.IndexOf("+CMGL:", start_30 + 1)
            If last_30 = -1 Then
                length_30 = FullStr_30.Length - start_30 - 5
            Else
                length_30 = last_30 - start_30
            End If
            i = i + 1
            ' The array starts with 101 slots and grows one slot at a time once more entries are
            ' found.
            If i > teststr.GetUpperBound(0) Then ReDim Preserve teststr(i)
            teststr(i) = FullStr_30.Substring(start_30, length_30).Trim(vbCr).Trim
            If last_30 = -1 Then
                Exit Do
            End If
            start_30 = last_30
        Loop

        If i >= 0 Then

            ' i is the index of the last entry stored. It stays -1 when the listing has no
            ' "+CMGL:" marker, and then nothing is parsed.
            For j As Integer = 0 To i
                ExtractMsgM(teststr(j))
                Application.DoEvents()
            Next

        End If
    End Sub

End Class
