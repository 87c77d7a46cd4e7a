' Each function sends one credit-transfer USSD request to a GSM modem over a serial port (SPM, SPE
' or SPV) using AT commands, then polls that port and turns the replies into a status string. The
' flow is the same in every function. It checks that the number is 11 characters and the stored
' password is at least 3, shows the number and amount on labels, and drains stale port output with
' two ReadExisting calls. It then sends AT+CUSD, answers any follow-up prompts, and parses the
' final +CUSD reply. The functions share form state: txtInfo is a log with the newest entry on
' top, lblInfoRet shows the last result, chkReadME is ticked on new-SMS notices, and CancelCharge
' is set on some failures. The calling thread is blocked with Thread.Sleep throughout, and
' Application.DoEvents runs only before the request is sent.
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO.Ports
Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds "#105*1*number*amount*1*1*password#", passes it through publicdic.Encode7Bit and
    ''' sends it on SPM. Menu prompts are answered with "31" until a final reply arrives. Prompt
    ''' answers do not increase count, because those branches leave the If and reach the GoTo at the
    ''' end without touching it.
    ''' </summary>
    Private Function chargeToMobinilSectorial(ByVal EEnum As String, ByVal EEmony As Double) As String
        ' With Resume Next, a failing statement, such as a Substring given -1 from IndexOf, is
        ' skipped and execution continues with the next statement instead of leaving the function.
        On Error Resume Next
        ' Nothing is sent unless the trimmed number is exactly 11 characters and the password has
        ' at least 3 characters.
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassM.Length < 3 Then Return "ERROR"
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        ' Lets the labels repaint before the blocking sleeps begin.
        Application.DoEvents()
        Thread.Sleep(400)

        Dim rd As String
        ' Two reads 400 ms apart empty the port, so later matches see only replies to this
        ' request; both values are discarded.
        rd = SPM.ReadExisting()
        Thread.Sleep(400)
        rd = SPM.ReadExisting()


        Dim sfgd As String
        sfgd = "#105*1*" & EEnum.Trim & "*" & EEmony.ToString & "*1*1*" & publicdic.ChargePassM & "#"
        sfgd = publicdic.Encode7Bit(sfgd)
        ' AT+CUSD=1 turns on result-code presentation and sends the request string; 15 is the data
        ' coding scheme argument.
        Dim comnd As String = "AT+CUSD=1," & """" & sfgd & """" & ",15"
        SPM.WriteLine(comnd & vbCr)
        Thread.Sleep(500)
        Dim count As Integer = 0
' Each pass waits 500 ms, reads whatever has arrived and matches it by substring, with the first
' matching branch winning.
Start:
        Thread.Sleep(500)
        rd = SPM.ReadExisting()
        ' "+CMTI: \"ME\"," is the modem's new-SMS notice; the read is still parsed normally after
        ' chkReadME is ticked.
        If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
        ' When txtControl holds 205, every read of 2 or more characters is copied raw to the top
        ' of txtInfo.
        If Val(txtControl.Text) = 205 And Len(rd) >= 2 Then txtInfo.Text = rd & vbCrLf & txtInfo.Text
        ' "+CUSD: 1," means the network expects another reply. Each of these three fixed hex
        ' fragments marks a prompt that is answered with "31".
        If rd.Contains("+CUSD: 1,") And rd.Contains("003100200633") Then
            comnd = "AT+CUSD=1," & """" & "31" & """" & ",15"
            SPM.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD: 1,") And rd.Contains("D9771D1496974161F1BB4E07D1DF2079798") Then
            comnd = "AT+CUSD=1," & """" & "31" & """" & ",15"
            SPM.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD: 1,") And rd.Contains("0031003A00200") Then
            comnd = "AT+CUSD=1," & """" & "31" & """" & ",15"
            SPM.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD:2") Or rd.Contains("+CUSD:4") Or rd.Contains("+CUSD: 2") Or rd.Contains("+CUSD: 4") Then
            txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
            SPM.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & vbCr)
            Thread.Sleep(300)
            txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
            Return "ERROR"
        ElseIf rd.Contains("+CUSD: 5,") And rd.Contains("0031003A00200644") Then
            comnd = "AT+CUSD=1," & """" & "31" & """" & ",15"
            SPM.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD: 0,") Or rd.Contains("+CUSD:5") Or rd.Contains("+CUSD: 5,") Then
            ' Fixed raw hex fragments are checked before any decoding: the first returns OK, and
            ' the next two return ERROR with their own log and label text.
            If rd.Contains("062A06450020062A06460641064A06") Then
                lblInfoRet.Text = "تم تنفيذ طلبكم"
                Return "OK"
            End If
            If rd.Contains("064406270020064A0645064306460020062A06460641064A0630002006370644062806430645002006440639062F06450020064306410627064A06290020062706440") Then
                txtInfo.Text = "لا يمكن تنفيذ طلبكم لعدم كفاية الرصيد" & vbCrLf & txtInfo.Text
                lblInfoRet.Text = "لا يمكن تنفيذ طلبكم لعدم كفاية الرصيد"
                Return "ERROR"
            End If

            If rd.Contains("06390641064806270020060C0020064406270020064A0645064306460020062A062D0648064A064400200627064406310635064A062F00200644064706300627002006") Then
                txtInfo.Text = "عفوا ، لا يمكن تحويل الرصيد لهذا الرقم." & vbCrLf & txtInfo.Text
                lblInfoRet.Text = "عفوا ، لا يمكن تحويل الرصيد لهذا الرقم."
                Return "ERROR"
            End If
            ' "+CUSD: 0," and "+CUSD: 5," are both 9 characters long, so ss + 10 skips the header
            ' and the opening quote of the payload.
            Dim ss As Integer
            If rd.Contains("+CUSD: 0,") Then
                ss = rd.IndexOf("+CUSD: 0,")
            Else
                ss = rd.IndexOf("+CUSD: 5,")
            End If

            ' Example: rd = CRLF & "+CUSD: 0,\"ABCD\",15" & CRLF gives ss = 2. The substring then
            ' starts at index 12, so after trimming rre = "ABCD\",15".
            Dim rre = rd.Substring(ss + 10, rd.Length - ss - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim

            ' The first comma follows the closing quote, so in the example the text before it is
            ' "ABCD\"; the trims on the next line reduce it to ABCD.
            ss = rre.IndexOf(",")
            Dim send As String = rre.Substring(0, ss)
            send = send.Trim.Trim(Chr(34)).Trim(",").Trim(Chr(34))
            ' The English phrases below are matched on the text returned by publicdic.Decode7Bit,
            ' which is also shown on lblInfoRet.
            send = publicdic.Decode7Bit(send)
            lblInfoRet.Text = send
            ' The checks run in order and the first hit wins, so " is being processed" takes
            ' precedence over every error phrase.
            If send IsNot Nothing AndAlso send.Contains(" is being processed") Then
                lblInfoRet.Text = "تم تنفيذ طلبكم"
                Return "OK"
            ElseIf send.Contains("error occurred while processing") Then
                txtInfo.Text = "مشكلة بالشحن على الهواء" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf send.Contains("Sorry, this amount is not valid") Then
                txtInfo.Text = "القيمة المطلوبة غير مسموح بها" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf send.Contains("cannot be processed") Then
                txtInfo.Text = "مشكلة بالشحن " & vbCrLf & send & vbCrLf & txtInfo.Text
                ' Unlike the other failures, these replies also set CancelCharge.
                CancelCharge = True
                Return "ERROR"
            ElseIf send.Contains("You request cannot be processed as your") Then
                txtInfo.Text = "مشكلة بالشحن " & vbCrLf & send & vbCrLf & txtInfo.Text
                CancelCharge = True
                Return "ERROR"
            ElseIf send.Contains("This recipient's mobile numbe") Then
                ' Logs the trimmed number together with the network's text, so the log shows which
                ' recipient was refused.
                txtInfo.Text = EEnum.Trim & vbCrLf & send & vbCrLf & txtInfo.Text
                Return "ERROR"
            Else
                Return "ERROR"
            End If
        Else
            ' count grows only on reads with no recognised reply. After 31 such polls, about 15.5
            ' s at 500 ms each, the function returns "UnKown ERROR", a value distinct from
            ' "ERROR".
            count = count + 1
            If count > 30 Then GoTo return_his
            GoTo start
        End If
        GoTo start
return_his:
        Return "UnKown ERROR"
    End Function
    ''' <summary>
    ''' Sends "#105*2*number*amount*password#" through Encode7Bit on SPM. This variant has no prompt
    ''' branches, so a "+CUSD: 1," read falls to Else and counts as an unmatched poll.
    ''' </summary>
    Private Function chargeToMobinilwholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassM.Length < 3 Then Return "ERROR"
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        Application.DoEvents()
        Thread.Sleep(400)

        Dim rd As String
        rd = SPM.ReadExisting()
        Thread.Sleep(400)
        rd = SPM.ReadExisting()


        Dim sfgd As String
        sfgd = "#105*2*" & EEnum.Trim & "*" & EEmony.ToString & "*" & publicdic.ChargePassM & "#"
        sfgd = publicdic.Encode7Bit(sfgd)
        Dim comnd As String = "AT+CUSD=1," & """" & sfgd & """" & ",15"
        SPM.WriteLine(comnd & vbCr)
        Thread.Sleep(500)
        Dim count As Integer = 0
Start:
        Thread.Sleep(500)
        rd = SPM.ReadExisting()
        If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
        If Val(txtControl.Text) = 205 And Len(rd) >= 2 Then txtInfo.Text = rd & vbCrLf & txtInfo.Text
        ' Here status 2 or 4 only logs a retry notice and returns; no AT^SYSCFG is sent.
        If rd.Contains("+CUSD:2") Or rd.Contains("+CUSD:4") Or rd.Contains("+CUSD: 2") Or rd.Contains("+CUSD: 4") Then
            txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
            Return "ERROR"
        ElseIf rd.Contains("+CUSD: 0,") Or rd.Contains("+CUSD:5") Or rd.Contains("+CUSD: 5,") Then
            ' Three fixed raw fragments short-circuit the parse: the first two return OK with
            ' fixed label text, and the third returns ERROR.
            If rd.Contains("D9775D0E9297E3F5F29C0E4ACF41E272DA7") Then
                lblInfoRet.Text = "Your request is being processed"
                Return "OK"
            End If
            If rd.Contains("062A06450020062A06460641064A063000200637064406280643") Then
                lblInfoRet.Text = "تم تنفيذ طلبك"
                Return "OK"
            End If
            If rd.Contains("0627064406310635064A062F0020064406270020064A0643064106490020") Then
                lblInfoRet.Text = "الرصيد لا يكفى"
                Return "ERROR"
            End If
            Dim ss As Integer
            If rd.Contains("+CUSD: 0,") Then
                ss = rd.IndexOf("+CUSD: 0,")
            Else
                ss = rd.IndexOf("+CUSD: 5,")
            End If

            Dim rre = rd.Substring(ss + 10, rd.Length - ss - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim

            ss = rre.IndexOf(",")
            Dim send As String = rre.Substring(0, ss)
            send = send.Trim.Trim(Chr(34)).Trim(",").Trim(Chr(34))
            send = publicdic.Decode7Bit(send)
            lblInfoRet.Text = send
            ' " is being processed" is checked last in this variant, so any earlier phrase in the
            ' same reply wins.
            If send.Contains("Your balance is less") Then
                txtInfo.Text = "الرصيد غير كافى للتحويل" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf send.Contains("error occurred while processing") Then
                txtInfo.Text = "مشكلة بالشحن على الهواء" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf send.Contains("cannot be processed") Then
                txtInfo.Text = "مشكلة بالشحن " & vbCrLf & send & vbCrLf & txtInfo.Text
                CancelCharge = True
                Return "ERROR"
            ElseIf send.Contains("You request cannot be processed as your") Then
                txtInfo.Text = "مشكلة بالشحن " & vbCrLf & send & vbCrLf & txtInfo.Text
                CancelCharge = True
                Return "ERROR"
            ElseIf send.Contains("This recipient's mobile numbe") Then
                txtInfo.Text = EEnum.Trim & vbCrLf & send & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf send.Contains(" is being processed") Then
                Return "OK"
            Else
                Return "ERROR"
            End If
        Else
            count = count + 1
            ' The limit is 31 unmatched polls of 500 ms, after which "UnKown ERROR" is returned.
            If count > 30 Then GoTo return_his
            GoTo start
        End If
return_his:
        Return "UnKown ERROR"
    End Function
    ''' <summary>
    ''' Works on SPE with longer waits: 1 s for each drain read, 2 s after sending, then 600 ms
    ''' polls. Only "+CUSD: 0," is parsed, and its payload is decoded as big-endian UTF-16 so that
    ''' Arabic phrases can be compared.
    ''' </summary>
    Private Function chargeThisEtislatSectorial(ByVal EE As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EE.Trim.Length <> 11 Or publicdic.ChargePassE.Length < 3 Then Return "ERROR"
        lblCSNum.Text = EE
        lblCSMony.Text = EEmony
        Application.DoEvents()
        Thread.Sleep(1000)
        Dim rd As String
        rd = SPE.ReadExisting()
        Dim com As String
        Dim rre As String
        Thread.Sleep(1000)
        rd = SPE.ReadExisting()
        Dim counter, qqq As Integer
        Dim sfgd As String
        qqq = 1
        Application.DoEvents()
        ' The request has the layout "*344*1*password*1*amount*number*1*1#" and is passed through
        ' Encode7Bit before sending.
        sfgd = "*344*1*" & publicdic.ChargePassE & "*1*" & EEmony.ToString & "*" & EE.Trim & "*1*1#"
        sfgd = publicdic.Encode7Bit(sfgd)
        com = "AT+CUSD=1," & """" & sfgd & """" & ",15"
        SPE.WriteLine(com & vbCr)
        Thread.Sleep(2000)
        counter = 0
Label10:
        Thread.Sleep(600)
        rd = SPE.ReadExisting()
        If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
        ' This long raw fragment returns OK wherever it appears in a read, and it is checked on
        ' every poll before the header test.
        If rd.Contains("064106340644062A002006270644063906450644064A062900200020064406270020064A0645064306460020062706440634062D06460020064406460641063300200627064406390645064A0644002006280646064106330020062706440642064A06450629002006450631062A064A064600200645062A062A06270644064A062A064A0646") Then
            lblInfoRet.Text = "تمت العملية"
            Return "OK"
        End If
        ' Any read without "+CUSD: 0," counts as unmatched, including status 2 or 4. After 21 such
        ' polls the function returns plain "ERROR".
        If rd.Contains("+CUSD: 0,") Then
            Dim ss As Integer
            ss = rd.IndexOf("+CUSD: 0,")
            rre = rd.Substring(ss + 10, rd.Length - ss - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim

            ss = rre.IndexOf(",")
            Dim rress As String = rre.Substring(0, ss)
            ' The trimmed payload is turned into bytes by publicdic.StrToByteArray. The bytes are
            ' later read as big-endian UTF-16, so each pair of bytes becomes one character.
            Dim ConvertedBytes() As Byte = publicdic.StrToByteArray(rress.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
            ' This fixed raw fragment is tested on rre before decoding and is reported with a
            ' fixed English message.
            If rre.Contains("4379999CA683A8F2B07B6E2ECB41E6709A5D26BB4045B9FC2DD7818A52E9530A") Then
                txtInfo.Text = "Credit Transfer failed. Error: ERROR" & vbCrLf & txtInfo.Text
                lblInfoRet.Text = "Credit Transfer failed. Error: ERROR"
                Return "ERROR"
            End If


            Dim ConvertedString As String = System.Text.Encoding.BigEndianUnicode.GetString(ConvertedBytes)
            lblInfoRet.Text = ConvertedString
            ' An Arabic success phrase returns OK. "Insufficient credit" logs both a fixed Arabic
            ' note and the decoded network text.
            If ConvertedString IsNot Nothing AndAlso ConvertedString.Contains("تمت العملية بنجاح") Then
                Return "OK"
            ElseIf ConvertedString.Contains("Insufficient credit") Then
                txtInfo.Text = "لا يوجد رصيد كافى لتنفيذ العملية" & vbCrLf & txtInfo.Text
                txtInfo.Text = ConvertedString & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf ConvertedString.Contains("فشلت العملية") Then
                txtInfo.Text = ConvertedString & vbCrLf & txtInfo.Text
                Return "ERROR"
            Else
                Return "ERROR"
            End If
        Else
            ' counter grows only when no "+CUSD: 0," reply is found.
            counter = counter + 1
            If counter > 20 Then GoTo rtnnn
            GoTo Label10
        End If

rtnnn:
        Return "ERROR"
    End Function
    ''' <summary>
    ''' Runs a menu session on SPE. A fixed opening string is sent as is, without Encode7Bit. Each
    ''' "+CUSD: 1," prompt, identified by a hex fragment, receives the next field: the number, the
    ''' amount or the password, each encoded, or the confirmation "31". Prompts are answered in
    ''' whatever order they arrive, and answering one does not increase count.
    ''' </summary>
    Private Function chargeThisEtislatwholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassE.Length < 3 Then Return "ERROR"
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        Application.DoEvents()
        Thread.Sleep(400)

        Dim rd As String
        rd = SPE.ReadExisting()
        Thread.Sleep(400)
        rd = SPE.ReadExisting()
        Application.DoEvents()

        Dim sfgd As String
        sfgd = "AA198DA6A28D" & "00"
        Dim comnd As String = "AT+CUSD=1," & """" & sfgd & """" & ",15"
        SPE.WriteLine(comnd & vbCr)
        Thread.Sleep(600)
        Dim count As Integer = 0
Start:
        Thread.Sleep(600)
        rd = SPE.ReadExisting()
        If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
        If Val(txtControl.Text) = 205 And Len(rd) >= 2 Then txtInfo.Text = rd & vbCrLf & txtInfo.Text
        If rd.Contains("+CUSD: 1,") And rd.Contains("206450020062706440645062D") Then
            sfgd = EEnum.Trim
            sfgd = publicdic.Encode7Bit(sfgd)
            comnd = "AT+CUSD=1," & """" & sfgd & """" & ",15"
            SPE.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD: 1,") And rd.Contains("440642064A06450629002006") Then
            sfgd = EEmony.ToString
            sfgd = publicdic.Encode7Bit(sfgd)
            comnd = "AT+CUSD=1," & """" & sfgd & """" & ",15"
            SPE.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD: 1,") And rd.Contains("4064506290020062706440633") Then
            sfgd = publicdic.ChargePassE
            sfgd = publicdic.Encode7Bit(sfgd)
            comnd = "AT+CUSD=1," & """" & sfgd & """" & ",15"
            SPE.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD: 1,") And rd.Contains("0633064A062A06450020062A062D0648064A06") Then
            comnd = "AT+CUSD=1," & """" & "31" & """" & ",15"
            SPE.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD: 5,") And rd.Contains("0633064A062A06450020062A062D0648064A06") Then
            comnd = "AT+CUSD=1," & """" & "31" & """" & ",15"
            SPE.WriteLine(comnd & vbCr)
            Thread.Sleep(500)
        ElseIf rd.Contains("+CUSD:2") Or rd.Contains("+CUSD:4") Or rd.Contains("+CUSD: 2") Or rd.Contains("+CUSD: 4") Then
            txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
            SPE.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & vbCr)
            Thread.Sleep(300)
            txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
            Return "ERROR"
        ElseIf rd.Contains("+CUSD: 0,") Or rd.Contains("+CUSD:5") Or rd.Contains("+CUSD: 5,") Then
            Dim ss As Integer
            If rd.Contains("+CUSD: 0,") Then
                ss = rd.IndexOf("+CUSD: 0,")
            Else
                ss = rd.IndexOf("+CUSD: 5,")
            End If

            Dim rre = rd.Substring(ss + 10, rd.Length - ss - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim

            ss = rre.IndexOf(",")
            Dim send As String = rre.Substring(0, ss)

            Dim ConvertedBytes() As Byte = publicdic.StrToByteArray(send.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
            If rre.Contains("4379999CA683A8F2B07B6E2ECB41E6709A5D26BB4045B9FC2DD7818A52E9530A") Then
                txtInfo.Text = "Credit Transfer failed. Error: ERROR" & vbCrLf & txtInfo.Text
                lblInfoRet.Text = "Credit Transfer failed. Error: ERROR"
                Return "ERROR"
            End If

            send = System.Text.Encoding.BigEndianUnicode.GetString(ConvertedBytes)
            lblInfoRet.Text = send
            ' Success is judged on a fragment of the raw read rd, not on the decoded text. A
            ' decoded text that matches nothing returns "Unkown Res", another distinct result
            ' value.
            If rd.Contains("062A0645062A002006270644063906450644064A0629002006") Then
                Return "OK"
            ElseIf send.Contains("error occurred while processing") Then
                txtInfo.Text = "مشكلة بالشحن على الهواء" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf send.Contains("cannot be processed") Then
                txtInfo.Text = "مشكلة بالشحن " & vbCrLf & send & vbCrLf & txtInfo.Text
                CancelCharge = True
                Return "ERROR"
            ElseIf send.Contains("You request cannot be processed as your") Then
                txtInfo.Text = "مشكلة بالشحن " & vbCrLf & send & vbCrLf & txtInfo.Text
                CancelCharge = True
                Return "ERROR"
            Else
                Return "Unkown Res"
            End If
        Else
            count = count + 1
            ' After 31 unmatched polls of 600 ms, the function returns "UnKown ERROR".
            If count > 30 Then GoTo return_his
            GoTo start
        End If
        GoTo start
return_his:
        Return "UnKown ERROR"
    End Function
    ''' <summary>
    ''' Sends "*666*number*amount*password#" on SPV as plain text, without Encode7Bit. The Double
    ''' amount uses its default string form, so 25 gives "25" and 12.5 gives "12.5".
    ''' </summary>
    Private Function chargeThisVodaSectorial(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next

        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassV.Length < 3 Then Return "ERROR"
        ' Clearing the label first keeps an earlier call's result from showing if this call ends
        ' without setting it.
        lblInfoRet.Text = ""
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        Application.DoEvents()
        Thread.Sleep(400)
        Dim rd As String
        rd = SPV.ReadExisting()
        Thread.Sleep(400)
        rd = SPV.ReadExisting()

        Application.DoEvents()
        Dim comnd As String = "AT+CUSD=1," & """" & "*666*" & EEnum.Trim & "*" & EEmony & "*" & publicdic.ChargePassV & "#" & """" & ",15"
        SPV.WriteLine(comnd & vbCr)
        Thread.Sleep(400)
        Dim rre As String
        Dim counter As Integer = 0
Start:
        Thread.Sleep(300)
        rd = SPV.ReadExisting()
        If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
        If Val(txtControl.Text) = 205 And Len(rd) >= 2 Then txtInfo.Text = rd & vbCrLf & txtInfo.Text
        ' When the network asks for more, the number is sent back as the reply. The inner loop
        ' keeps resending every 1 s while prompts continue, and it shares counter with the outer
        ' loop, so prompts and idle polls together are capped at 40.
        If rd.Contains("+CUSD: 1,") Then
            comnd = "AT+CUSD=1," & """" & EEnum.Trim & """" & ",15"
            SPV.WriteLine(comnd & vbCr)
            Thread.Sleep(1000)
' Startz reads right after the 1 s wait that follows each write; the outer 300 ms sleep is not
' repeated here.
Startz:
            rd = SPV.ReadExisting()
            If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
            If rd.Contains("+CUSD: 1,") Then
                comnd = "AT+CUSD=1," & """" & EEnum.Trim & """" & ",15"
                SPV.WriteLine(comnd & vbCr)
                Thread.Sleep(1000)
                counter = counter + 1
                If counter <= 40 Then GoTo Startz
            End If
        End If

        ' This check uses the latest read, so a final reply that arrives inside the prompt loop is
        ' parsed in the same pass.
        If rd.Contains("+CUSD: 0,") Then
            Dim ss As Integer
            ss = rd.IndexOf("+CUSD: 0,")
            rre = rd.Substring(ss + 10, rd.Length - ss - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim
            ss = rre.IndexOf(",")
            Dim rress As String = rre.Substring(0, ss)
            Dim ConvertedBytes() As Byte = publicdic.StrToByteArray(rress.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
            Dim ConvertedString As String = System.Text.Encoding.BigEndianUnicode.GetString(ConvertedBytes)


            lblInfoRet.Text = ConvertedString
            ' The decoded Arabic text decides the outcome: the "cannot complete" phrase logs that
            ' on-the-fly charging is stopped, the "in progress" phrase returns OK, and anything
            ' else returns ERROR.
            If ConvertedString.Contains("لا يمكن اتمام طلبكم") Then
                txtInfo.Text = "الشحن على الطاير متوقف الان" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf ConvertedString.Contains("طلبك قيد التنفيذ") Then

                Return "OK"
            Else
                Return "ERROR"
            End If
        ElseIf rd.Contains("+CUSD:2") Or rd.Contains("+CUSD:4") Or rd.Contains("+CUSD: 2") Or rd.Contains("+CUSD: 4") Then
            txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
            Return "ERROR"
        Else
            ' Each idle pass takes about 330 ms (300 ms plus 30 ms). Once counter passes 40,
            ' whether through prompts or idle polls, the function returns ERROR.
            counter = counter + 1
            If counter > 40 Then
                Return "ERROR"
            End If
        End If
        Thread.Sleep(30)
        GoTo Start
    End Function
    ''' <summary>
    ''' Same flow as the sectorial Voda function, with three differences: the request is
    ''' "*666*2*number*amount*password#", polls are 500 ms apart, and a different Arabic success
    ''' phrase is used.
    ''' </summary>
    Private Function chargeThisVodaWholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next

        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassV.Length < 3 Then Return "ERROR"
        lblInfoRet.Text = ""
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        Application.DoEvents()
        Thread.Sleep(400)
        Dim rd As String
        rd = SPV.ReadExisting()
        Thread.Sleep(400)
        rd = SPV.ReadExisting()

        Dim comnd As String = "AT+CUSD=1," & """" & "*666*2*" & EEnum.Trim & "*" & EEmony & "*" & publicdic.ChargePassV & "#" & """" & ",15"
        SPV.WriteLine(comnd & vbCr)
        Thread.Sleep(400)
        Dim rre As String
        Dim counter As Integer = 0
Start:
        Thread.Sleep(500)
        rd = SPV.ReadExisting()
        If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
        If Val(txtControl.Text) = 205 And Len(rd) >= 2 Then txtInfo.Text = rd & vbCrLf & txtInfo.Text
        ' Here the number is rewritten before every resend, and each wait is 1 s. Each answered
        ' prompt counts toward the poll limit.
        If rd.Contains("+CUSD: 1,") Then
            comnd = "AT+CUSD=1," & """" & EEnum.Trim & """" & ",15"
Startz:
            SPV.WriteLine(comnd & vbCr)
            Thread.Sleep(1000)
            rd = SPV.ReadExisting()
            If rd.Contains("+CMTI: " & """" & "ME" & """" & ",") Then chkReadME.Checked = True
            If rd.Contains("+CUSD: 1,") Then
                comnd = "AT+CUSD=1," & """" & EEnum.Trim & """" & ",15"
                counter = counter + 1
                If counter <= 40 Then GoTo Startz
            End If
        End If

        ' Parsing matches the sectorial Voda function, but success here requires the
        ' balance-transfer phrase.
        If rd.Contains("+CUSD: 0,") Then
            Dim ss As Integer
            ss = rd.IndexOf("+CUSD: 0,")
            rre = rd.Substring(ss + 10, rd.Length - ss - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCrLf).Trim
            ss = rre.IndexOf(",")
            Dim rress As String = rre.Substring(0, ss)
            Dim ConvertedBytes() As Byte = publicdic.StrToByteArray(rress.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
            Dim ConvertedString As String = System.Text.Encoding.BigEndianUnicode.GetString(ConvertedBytes)
            lblInfoRet.Text = ConvertedString
            If ConvertedString.Contains("لا يمكن اتمام طلبكم") Then
                txtInfo.Text = "الشحن على الطاير متوقف الان" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf ConvertedString.Contains("تم تحويل رصيد") Then
                Return "OK"
            Else
                Return "ERROR"
            End If
        ElseIf rd.Contains("+CUSD:2") Or rd.Contains("+CUSD:4") Or rd.Contains("+CUSD: 2") Or rd.Contains("+CUSD: 4") Then
            txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
            Return "ERROR"
        Else
            counter = counter + 1
            If counter > 40 Then
                Return "ERROR"
            End If
        End If
        ' The short pause adds to the 500 ms wait at Start, giving about 530 ms per unanswered
        ' poll before the next read.
        Thread.Sleep(30)
        GoTo Start
    End Function

End Class
