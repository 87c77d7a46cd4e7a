' Drives mobile credit transfers through serial-port GSM modems by sending USSD requests with
' AT+CUSD and polling the port for the network's replies. Each function serves one operator and
' one transfer kind, on port SPM, SPE or SPV, and returns "OK", "ERROR" or an unknown-result
' string to its caller. The functions share the same pattern. They check the number and the stored
' password, drain stale port output, send the request and answer any "+CUSD: 1," prompts. They
' then classify the final reply, either by hex markers in the raw text or by decoding its payload.
' Along the way they update form state: lblCSNum, lblCSMony, lblInfoRet, txtInfo, chkReadME and,
' on some failures, CancelCharge.
Imports System.Threading
Imports System.Management
Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

#Region "Charge Function-----------------------------------------------------------------------------"

    ''' <summary>
    ''' Sends a sectorial transfer request on SPM and polls for the outcome. Replies that ask for
    ''' input are answered with "31", and final replies are matched against hex markers or decoded
    ''' English texts. Because of On Error Resume Next, a statement that throws, such as a Substring
    ''' on a reply too short to parse, is skipped and execution continues, so unexpected replies
    ''' fall through to the later returns instead of raising.
    ''' </summary>
    Private Function chargeToMobinilSectorial(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        Dim Str_REC As String
        Dim SecoOrder As String
        Dim TryCount As Integer

        ' Rejects the call before touching the port unless the trimmed number is exactly 11
        ' characters and ChargePassM has at least 3. The Or evaluates both sides, so both operands
        ' must be non-null.
        If (Not EEnum.Trim.Length = 11) Or (publicdic.ChargePassM.Length < 3) Then
            Return "ERROR"
        End If
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony

        ' The two timed reads discard whatever the modem already buffered, such as earlier
        ' unsolicited notices, so that the loop below only sees replies to this request.
        Thread.Sleep(400)
        Str_REC = SPM.ReadExisting
        Thread.Sleep(400)
        Str_REC = SPM.ReadExisting

        Dim str_all As String
        Dim strColder As String
        Dim strCode7 As String

        ' For an amount of 25, this builds "#105*1*<number>*25*1*1*<password>#" before encoding.
        ' Double.ToString writes whole amounts without decimals, so 25.0 becomes "25".
        strCode7 = "#105*1*" & EEnum.Trim & "*" & EEmony.ToString & "*1*1*" & publicdic.ChargePassM & "#"
        strCode7 = publicdic.Encode7Bit(strCode7)
        ' AT+CUSD=1 asks the modem to present the network's result codes, and 15 is the data
        ' coding scheme given with the encoded request string.
        str_all = "AT+CUSD=1,""" & strCode7 & """,15"
        SPM.WriteLine(str_all & vbCr)
        Thread.Sleep(500)
        TryCount = 0
        ' This loop has no Until; it ends only by a Return or by Exit Do after too many
        ' unrecognised polls.
        Do
            Thread.Sleep(500)
            '--------------------------------------------check--key
            Str_REC = SPM.ReadExisting
            ' A "+CMTI" notice for "ME" storage means an SMS arrived in the modem's memory;
            ' ticking chkReadME flags it for other form code.
            If Str_REC.Contains("+CMTI: ""ME"",") Then
                chkReadME.Checked = True
            End If

            ' Debug echo: when txtControl holds 205, every non-trivial raw reply is prepended to
            ' txtInfo.
            If ((Val(txtControl.Text) = 205) And Len(Str_REC) >= 2) Then
                txtInfo.Text = Str_REC & vbCrLf & txtInfo.Text
            End If

            ' Status 1 means the network waits for further input. Each of these known prompts gets
            ' the fixed answer "31", and the loop keeps polling without counting the pass toward
            ' the limit.
            If (Str_REC.Contains("+CUSD: 1,")) And (Str_REC.Contains("003100200633")) Then
                str_all = "AT+CUSD=1,""31"",15"
                SPM.WriteLine(str_all & vbCr)
                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD: 1,")) And (Str_REC.Contains("D9771D1496974161F1BB4E07D1DF2079798")) Then
                str_all = "AT+CUSD=1,""31"",15"
                SPM.WriteLine(str_all & vbCr)
                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD: 1,")) And (Str_REC.Contains("0031003A00200")) Then
                str_all = "AT+CUSD=1,""31"",15"
                SPM.WriteLine(str_all & vbCr)
                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD:2")) Or (Str_REC.Contains("+CUSD:4")) Or (Str_REC.Contains("+CUSD: 2")) Or (Str_REC.Contains("+CUSD: 4")) Then
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf (Str_REC.Contains("+CUSD: 5,")) And (Str_REC.Contains("0031003A00200644")) Then
                str_all = "AT+CUSD=1,""31"",15"
                SPM.WriteLine(str_all & vbCr)
                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD: 0,")) Or (Str_REC.Contains("+CUSD:5")) Or (Str_REC.Contains("+CUSD: 5,")) Then
                If Str_REC.Contains("062A06450020062A06460641064A06") Then
                    lblInfoRet.Text = "تم تنفيذ طلبكم"
                    Return "OK"
                ElseIf Str_REC.Contains("064406270020064A0645064306460020062A06460641064A0630002006370644062806430645002006440639062F06450020064306410627064A06290020062706440") Then
                    txtInfo.Text = "لا يمكن تنفيذ طلبكم لعدم كفاية الرصيد" & vbCrLf & txtInfo.Text
                    lblInfoRet.Text = "لا يمكن تنفيذ طلبكم لعدم كفاية الرصيد"
                    Return "ERROR"
                ElseIf Str_REC.Contains("06390641064806270020060C0020064406270020064A0645064306460020062A062D0648064A064400200627064406310635064A062F00200644064706300627002006") Then
                    txtInfo.Text = "عفوا ، لا يمكن تحويل الرصيد لهذا الرقم." & vbCrLf & txtInfo.Text
                    lblInfoRet.Text = "عفوا ، لا يمكن تحويل الرصيد لهذا الرقم."
                    Return "ERROR"
                End If

                ' Parsing example: for a reply containing +CUSD: 0,"ABCD",15 the tag starts at
                ' ccode. Then ccode+10 skips the 9-character tag and the opening quote, leaving
                ' ABCD",15. The first comma then cuts this to ABCD", and the trims strip the
                ' quote.
                Dim ccode As Integer
                If Str_REC.Contains("+CUSD: 0,") Then
                    ccode = Str_REC.IndexOf("+CUSD: 0,")
                Else
                    ccode = Str_REC.IndexOf("+CUSD: 5,")
                End If

                strColder = Str_REC.Substring(ccode + 10, Str_REC.Length - ccode - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim
                ccode = strColder.IndexOf(",")
                SecoOrder = strColder.Substring(0, ccode).Trim.Trim("""").Trim(",").Trim("""")

                ' The decoded text is shown in lblInfoRet and then matched against known English
                ' phrases. The first match in this order decides the result.
                Dim Sss1 As String = publicdic.Decode7Bit(SecoOrder)
                lblInfoRet.Text = Sss1

                If Sss1 IsNot Nothing AndAlso Sss1.Contains(" is being processed") Then
                    lblInfoRet.Text = "تم تنفيذ طلبكم"
                    Return "OK"
                ElseIf Sss1.Contains("error occurred while processing") Then
                    txtInfo.Text = "مشكلة بالشحن على الهواء" & vbCrLf & txtInfo.Text
                    Return "ERROR"
                ElseIf Sss1.Contains("Sorry, this amount is not valid") Then
                    txtInfo.Text = "القيمة المطلوبة غير مسموح بها" & vbCrLf & txtInfo.Text
                    Return "ERROR"
                ElseIf Sss1.Contains("cannot be processed") Then
                    txtInfo.Text = "مشكلة بالشحن " & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    ' CancelCharge = -1 is set only for the "cannot be processed" replies, leaving
                    ' other failures without it.
                    CancelCharge = -1
                    Return "ERROR"
                ElseIf Sss1.Contains("You request cannot be processed as your") Then
                    txtInfo.Text = "مشكلة بالشحن " & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    CancelCharge = -1
                    Return "ERROR"
                ElseIf Sss1.Contains("This recipient's mobile numbe") Then
                    txtInfo.Text = EEnum.Trim & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    Return "ERROR"
                End If
                ' Any final reply not matched above still counts as a failure.
                Return "ERROR"
            Else
                ' Only polls with no recognised reply count. Each costs about 500 ms, so 31 such
                ' polls (TryCount > 30) wait roughly 15.5 seconds before giving up.
                TryCount += 1

                If TryCount > 30 Then
                    Exit Do
                End If
            End If

        Loop

        ' Reached only after the unrecognised-poll limit, so the caller can tell a timeout from a
        ' classified failure.
        Return "UnKown ERROR"
    End Function

    ''' <summary>
    ''' Wholesale variant of chargeToMobinilSectorial on SPM. The request is
    ''' "#105*2*&lt;number&gt;*&lt;amount&gt;*&lt;password&gt;#", no prompts are answered, and every
    ''' pass that does not return counts toward the limit.
    ''' </summary>
    Private Function chargeToMobinilwholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        Dim Str_REC As String
        Dim SecoOrder As String
        Dim TryCount As Integer

        If (Not EEnum.Trim.Length = 11) Or (publicdic.ChargePassM.Length < 3) Then
            Return "ERROR"
        End If
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony

        Thread.Sleep(400)
        Str_REC = SPM.ReadExisting
        Thread.Sleep(400)
        Str_REC = SPM.ReadExisting

        Dim str_all As String
        Dim strColder As String
        Dim strCode7 As String

        strCode7 = "#105*2*" & EEnum.Trim & "*" & EEmony.ToString & "*" & publicdic.ChargePassM & "#"
        strCode7 = publicdic.Encode7Bit(strCode7)
        str_all = "AT+CUSD=1,""" & strCode7 & """,15"
        SPM.WriteLine(str_all & vbCr)
        Thread.Sleep(500)
        TryCount = 0
        Do
            Thread.Sleep(500)
            '--------------------------------------------check--key
            Str_REC = SPM.ReadExisting

            If Str_REC.Contains("+CMTI: ""ME"",") Then
                chkReadME.Checked = True


            End If
            ' Same debug echo as in the sectorial function, controlled by txtControl = 205.
            If ((Val(txtControl.Text) = 205) And Len(Str_REC) >= 2) Then
                txtInfo.Text = Str_REC & vbCrLf & txtInfo.Text
            End If

            ' On status 2 or 4 the function sends an AT^SYSCFG command to the modem before
            ' reporting failure. The 300 ms sleep gives the modem time to take the command before
            ' returning.
            If Str_REC.Contains("+CUSD:2") Or Str_REC.Contains("+CUSD:4") Or Str_REC.Contains("+CUSD: 2") Or Str_REC.Contains("+CUSD: 4") Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
                SPM.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & vbCr)

                Thread.Sleep(300)
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
                Return "ERROR"

            ElseIf (Str_REC.Contains("+CUSD: 0,")) Or (Str_REC.Contains("+CUSD:5")) Or (Str_REC.Contains("+CUSD: 5,")) Then
                ' Two success markers and one failure marker are tested on the raw hex reply
                ' before any decoding.
                If Str_REC.Contains("D9775D0E9297E3F5F29C0E4ACF41E272DA7") Then
                    lblInfoRet.Text = "Your request is being processed"
                    Return "OK"

                ElseIf Str_REC.Contains("062A06450020062A06460641064A063000200637064406280643") Then
                    lblInfoRet.Text = "تم تنفيذ طلبك"
                    Return "OK"

                ElseIf Str_REC.Contains("0627064406310635064A062F0020064406270020064A0643064106490020") Then
                    lblInfoRet.Text = "الرصيد لا يكفى"
                    Return "ERROR"

                End If

                Dim ccode As Integer
                If Str_REC.Contains("+CUSD: 0,") Then
                    ccode = Str_REC.IndexOf("+CUSD: 0,")
                Else
                    ccode = Str_REC.IndexOf("+CUSD: 5,")
                End If

                ' Same extraction as in chargeToMobinilSectorial: skip the 9-character tag plus
                ' the opening quote, then cut at the first comma.
                strColder = Str_REC.Substring(ccode + 10, Str_REC.Length - ccode - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim
                ccode = strColder.IndexOf(",")
                SecoOrder = strColder.Substring(0, ccode).Trim.Trim("""").Trim(",").Trim("""")

                Dim Sss1 As String = publicdic.Decode7Bit(SecoOrder)
                lblInfoRet.Text = Sss1
                If Sss1.Contains("Your balance is less") Then
                    txtInfo.Text = "الرصيد غير كافى للتحويل" & vbCrLf & txtInfo.Text
                    Return "ERROR"
                ElseIf Sss1.Contains("error occurred while processing") Then
                    txtInfo.Text = "مشكلة بالشحن على الهواء" & vbCrLf & txtInfo.Text
                    Return "ERROR"
                ElseIf Sss1.Contains("cannot be processed") Then
                    txtInfo.Text = "مشكلة بالشحن " & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    CancelCharge = -1
                    Return "ERROR"
                ElseIf Sss1.Contains("You request cannot be processed as your") Then
                    txtInfo.Text = "مشكلة بالشحن " & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    CancelCharge = -1
                    Return "ERROR"
                ElseIf Sss1.Contains("This recipient's mobile numbe") Then
                    txtInfo.Text = EEnum.Trim & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    Return "ERROR"
                ElseIf Sss1.Contains(" is being processed") Then
                    Return "OK"
                End If


                Return "ERROR"
            End If
            ' Every non-returning pass counts here, so with the 500 ms sleep the loop gives up
            ' after 31 passes, about 15.5 seconds.
            TryCount += 1
        Loop Until TryCount > 30

        Return "UnKown ERROR"
    End Function

    ''' <summary>
    ''' Sectorial transfer on SPE. The request is
    ''' "*344*1*&lt;password&gt;*1*&lt;amount&gt;*&lt;number&gt;*1*1#", and only status-0 replies or
    ''' one raw marker are acted on. The payload is decoded as big-endian UTF-16 rather than with
    ''' Decode7Bit.
    ''' </summary>
    Private Function chargeThisEtislatSectorial(ByVal EE As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If (Not EE.Trim.Length = 11) Or (publicdic.ChargePassE.Length < 3) Then
            Return "ERROR"
        End If



        ' A single one-second wait and read drains stale port output before sending.
        Thread.Sleep(1000)
        Dim Str_REC As String
        Str_REC = SPE.ReadExisting
        Dim SecoOrder As String
        Dim TryCount As Integer
        Dim CountOfTrySec As Integer = 1

        Dim st1 As String '*const

        Dim str_all As String
        Dim strColder As String
        Dim strCode7 As String
        Dim ccode As Integer


        ' Val turns the amount's text back into a number and ToString writes it again, so 50.0
        ' becomes "50" in the request.
        st1 = "*344*1*" & publicdic.ChargePassE & "*1*" & Val(EEmony.ToString).ToString & "*" & EE.Trim & "*1*1#"
        strCode7 = publicdic.Encode7Bit(st1)
        str_all = "AT+CUSD=1,""" & strCode7 & """,15"

        SPE.WriteLine(str_all & vbCr)


        ' A two-second pause before the first poll gives the network time to answer.
        Thread.Sleep(2000)
        TryCount = 0
        Do
            Thread.Sleep(600)
            Str_REC = SPE.ReadExisting
            If Str_REC.Contains("+CMTI: ""ME"",") Then
                chkReadME.Checked = True

            End If
            ' This marker is searched anywhere in the raw reply, whatever its status code, and
            ' counts as success on its own.
            If Str_REC.Contains("064106340644062A002006270644063906450644064A062900200020064406270020064A0645064306460020062706440634062D06460020064406460641063300200627064406390645064A0644002006280646064106330020062706440642064A06450629002006450631062A064A064600200645062A062A06270644064A062A064A0646") Then
                lblInfoRet.Text = "تمت العملية"
                Return "OK"

            ElseIf Str_REC.Contains("+CUSD: 0,") Then
                ccode = Str_REC.IndexOf("+CUSD: 0,")
                strColder = Str_REC.Substring(ccode + 10, Str_REC.Length - ccode - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim
                ccode = strColder.IndexOf(",")
                SecoOrder = strColder.Substring(0, ccode).Trim.Trim("""").Trim(",").Trim("""")

                Dim bytes() As Byte

                ' The hex payload is turned into bytes, and BigEndianUnicode then reads those
                ' bytes as UTF-16 text, two hex bytes per character.
                bytes = publicdic.StrToByteArray(SecoOrder.Trim(Chr(34)).Trim(",").Trim(Chr(34)))

                ' This marker is tested on the undecoded remainder of the reply and reported as a
                ' transfer failure.
                If strColder.Contains("4379999CA683A8F2B07B6E2ECB41E6709A5D26BB4045B9FC2DD7818A52E9530A") Then
                    txtInfo.Text = "Credit Transfer failed. Error: ERROR" & vbCrLf & txtInfo.Text
                    lblInfoRet.Text = "Credit Transfer failed. Error: ERROR"
                    Return "ERROR"
                End If

                Dim Sss1 As String = System.Text.Encoding.BigEndianUnicode.GetString(bytes)
                lblInfoRet.Text = Sss1
                ' Success needs the decoded Arabic success phrase. Any other decoded text,
                ' recognised or not, returns ERROR.
                If Sss1 IsNot Nothing AndAlso Sss1.Contains("تمت العملية بنجاح") Then
                    Return "OK"
                ElseIf Sss1.Contains("Insufficient credit") Then
                    txtInfo.Text = "لا يوجد رصيد كافى لتنفيذ العملية" & vbCrLf & txtInfo.Text
                    txtInfo.Text = Sss1 & vbCrLf & txtInfo.Text
                    Return "ERROR"
                ElseIf Sss1.Contains("فشلت العملية") Then
                    txtInfo.Text = Sss1 & vbCrLf & txtInfo.Text
                    Return "ERROR"
                Else
                    Return "ERROR"

                End If

            End If
            ' 21 passes of about 600 ms each, after the initial 2 s, before the final ERROR.
            TryCount += 1
        Loop Until TryCount > 20

        Return "ERROR"
    End Function

    ''' <summary>
    ''' Menu-driven wholesale transfer on SPE. It opens with a fixed pre-encoded request, then
    ''' answers each "+CUSD: 1," prompt by its hex marker. Those answers are the number, the amount,
    ''' the password and the fixed answer "31", each encoded with Encode7Bit. The final reply is
    ''' then classified.
    ''' </summary>
    Private Function chargeThisEtislatwholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If (Not EEnum.Trim.Length = 11) Or (publicdic.ChargePassE.Length < 3) Then
            Return "ERROR"
        End If


        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony


        Thread.Sleep(600)
        Dim Str_REC As String
        Str_REC = SPE.ReadExisting
        Thread.Sleep(800)
        Str_REC = SPE.ReadExisting

        Dim SecoOrder As String

        Dim str_all As String
        Dim strColder As String
        Dim strCode7 As String
        ' A fixed request string that is sent as is, without passing through Encode7Bit.
        strCode7 = "AA198DA6A28D00"
        str_all = "AT+CUSD=1,""" & strCode7 & """,15"
        SPE.WriteLine(str_all & vbCr)
        Thread.Sleep(600)
        ' DoEvents lets the form process pending messages once, since the rest of the function
        ' blocks the calling thread with sleeps.
        Application.DoEvents()

        Dim TryCount As Integer = 0

        Do
            Thread.Sleep(600)

            Str_REC = SPE.ReadExisting
            If Str_REC.Contains("+CMTI: ""ME"",") Then
                chkReadME.Checked = True

            End If
            If ((Val(txtControl.Text) = 205) And Len(Str_REC) >= 2) Then
                txtInfo.Text = Str_REC & vbCrLf & txtInfo.Text
            End If

            ' The prompts are recognised by content, not by order, so each reply gets whichever
            ' answer its marker selects. Answered prompts do not count toward the limit.
            If (Str_REC.Contains("+CUSD: 1,")) And (Str_REC.Contains("206450020062706440645062D")) Then

                strCode7 = EEnum.Trim
                strCode7 = publicdic.Encode7Bit(strCode7)
                str_all = "AT+CUSD=1,""" & strCode7 & """,15"
                SPE.WriteLine(str_all & vbCr)
                Thread.Sleep(500)

            ElseIf (Str_REC.Contains("+CUSD: 1,")) And (Str_REC.Contains("440642064A06450629002006")) Then
                strCode7 = EEmony.ToString
                strCode7 = publicdic.Encode7Bit(strCode7)
                str_all = "AT+CUSD=1,""" & strCode7 & """,15"
                SPE.WriteLine(str_all & vbCr)

                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD: 1,")) And (Str_REC.Contains("4064506290020062706440633")) Then
                strCode7 = publicdic.ChargePassE
                strCode7 = publicdic.Encode7Bit(strCode7)
                str_all = "AT+CUSD=1,""" & strCode7 & """,15"
                SPE.WriteLine(str_all & vbCr)

                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD: 1,")) And (Str_REC.Contains("0633064A062A06450020062A062D0648064A06")) Then

                str_all = "AT+CUSD=1,""31"",15"
                SPE.WriteLine(str_all & vbCr)

                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD: 5,")) And (Str_REC.Contains("0633064A062A06450020062A062D0648064A06")) Then
                str_all = "AT+CUSD=1,""31"",15"
                SPE.WriteLine(str_all & vbCr)
                Thread.Sleep(500)
            ElseIf (Str_REC.Contains("+CUSD:2")) Or (Str_REC.Contains("+CUSD:4")) Or (Str_REC.Contains("+CUSD: 2")) Or (Str_REC.Contains("+CUSD: 4")) Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
                SPE.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & vbCr)

                Thread.Sleep(300)
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
                Return "ERROR"
            ElseIf (Str_REC.Contains("+CUSD: 0,")) Or (Str_REC.Contains("+CUSD:5")) Or (Str_REC.Contains("+CUSD: 5,")) Then

                Dim ccode As Integer
                If Str_REC.Contains("+CUSD: 0,") Then
                    ccode = Str_REC.IndexOf("+CUSD: 0,")
                Else
                    ccode = Str_REC.IndexOf("+CUSD: 5,")
                End If

                ' Same tag-and-quote skip and comma cut as in the other functions, followed by the
                ' hex-to-UTF-16 decoding used in chargeThisEtislatSectorial.
                strColder = Str_REC.Substring(ccode + 10, Str_REC.Length - ccode - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim
                ccode = strColder.IndexOf(",")
                SecoOrder = strColder.Substring(0, ccode).Trim.Trim("""").Trim(",").Trim("""")
                Dim bytes() As Byte

                bytes = publicdic.StrToByteArray(SecoOrder.Trim(Chr(34)).Trim(",").Trim(Chr(34)))

                If strColder.Contains("4379999CA683A8F2B07B6E2ECB41E6709A5D26BB4045B9FC2DD7818A52E9530A") Then
                    txtInfo.Text = "Credit Transfer failed. Error: ERROR" & vbCrLf & txtInfo.Text
                    lblInfoRet.Text = "Credit Transfer failed. Error: ERROR"
                    Return "ERROR"
                End If

                Dim Sss1 As String = System.Text.Encoding.BigEndianUnicode.GetString(bytes)
                lblInfoRet.Text = Sss1
                ' Success is judged on the raw hex reply, while the failure checks below use the
                ' decoded text.
                If (Str_REC.Contains("062A0645062A002006270644063906450644064A0629002006")) Then
                    Return "OK"

                ElseIf Sss1.Contains("error occurred while processing") Then
                    txtInfo.Text = "مشكلة بالشحن على الهواء" & vbCrLf & txtInfo.Text
                    Return "ERROR"

                ElseIf Sss1.Contains("cannot be processed") Then
                    txtInfo.Text = "مشكلة بالشحن " & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    CancelCharge = -1
                    Return "ERROR"
                ElseIf Sss1.Contains("You request cannot be processed as your") Then
                    txtInfo.Text = "مشكلة بالشحن " & vbCrLf & Sss1 & vbCrLf & txtInfo.Text
                    CancelCharge = -1
                    Return "ERROR"
                Else
                    ' An unmatched final reply returns "Unkown Res" rather than "ERROR", so
                    ' callers comparing with "ERROR" will not see it as a failure.
                    Return "Unkown Res"
                End If

            Else
                ' Only unrecognised polls count; 31 of them at about 600 ms end the loop.
                TryCount += 1

                If TryCount > 30 Then
                    Exit Do
                End If
            End If
        Loop

        Return "UnKown ERROR"
    End Function

    ''' <summary>
    ''' Sectorial transfer on SPV. The USSD string is sent as plain text without Encode7Bit, every
    ''' prompt is answered with the number, and the status-0 payload is decoded as big-endian UTF-16
    ''' and matched against Arabic phrases.
    ''' </summary>
    Private Function chargeThisVodaSectorial(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next

        If (Not EEnum.Trim.Length = 11) Or (publicdic.ChargePassV.Length < 3) Then
            Return "ERROR"
        End If

        ' Clearing lblInfoRet first means it shows only this attempt's decoded reply or stays
        ' empty.
        lblInfoRet.Text = ""
        Thread.Sleep(600)
        Dim Str_REC As String
        Str_REC = SPV.ReadExisting
        Thread.Sleep(600)
        Str_REC = SPV.ReadExisting

        Dim SecoOrder As String

        Dim str_all As String
        Dim strColder As String


        ' For an amount of 20 this sends AT+CUSD=1,"*666*<number>*20*<password>#",15. The Double
        ' is converted to text implicitly by the string concatenation.
        str_all = "AT+CUSD=1,""*666*" & EEnum.Trim & "*" & EEmony & "*" & publicdic.ChargePassV & "#"",15"
        SPV.WriteLine(str_all & vbCr)
        Thread.Sleep(400)


        Application.DoEvents()
        Dim TryCount As Integer = 0

        Do
            Thread.Sleep(400)
            ' Keeps answering with the number for as long as each read holds "+CUSD: 1". Each
            ' answer advances TryCount, so the outer limit also ends this loop.
            Do
                Str_REC = SPV.ReadExisting
                If Str_REC.Contains("+CMTI: ""ME"",") Then
                    chkReadME.Checked = True
                End If
                If ((Val(txtControl.Text) = 205) And Len(Str_REC) >= 2) Then
                    txtInfo.Text = Str_REC & vbCrLf & txtInfo.Text
                End If

                If Str_REC.Contains("+CUSD: 1,") Then
                    str_all = "AT+CUSD=1,""" & EEnum.Trim & """,15"
                    SPV.WriteLine(str_all & vbCr)

                    Thread.Sleep(1000)
                    TryCount += 1
                Else
                    Exit Do
                End If

            Loop Until TryCount > 40

            ' Only the read that ended the inner loop is examined here, so a final reply must
            ' arrive in that read to be recognised.
            If Str_REC.Contains("+CUSD: 0,") Then
                Dim ccode As Integer
                ccode = Str_REC.IndexOf("+CUSD: 0,")
                strColder = Str_REC.Substring(ccode + 10, Str_REC.Length - ccode - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim
                ccode = strColder.IndexOf(",")
                SecoOrder = strColder.Substring(0, ccode).Trim.Trim("""").Trim(",").Trim("""")
                Dim bytes() As Byte
                bytes = publicdic.StrToByteArray(SecoOrder.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
                Dim Sss1 As String = System.Text.Encoding.BigEndianUnicode.GetString(bytes)
                lblInfoRet.Text = Sss1
                ' One Arabic phrase marks the service as stopped and another marks success. Any
                ' other decoded text returns ERROR.
                If Sss1.Contains("لا يمكن اتمام طلبكم") Then
                    txtInfo.Text = "الشحن على الطاير متوقف الان" & vbCrLf & txtInfo.Text
                    Return "ERROR"

                ElseIf Sss1.Contains("طلبك قيد التنفيذ") Then
                    Return "OK"
                Else
                    Return "ERROR"
                End If

            ElseIf (Str_REC.Contains("+CUSD:2")) Or (Str_REC.Contains("+CUSD:4")) Or (Str_REC.Contains("+CUSD: 2")) Or (Str_REC.Contains("+CUSD: 4")) Then
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
                Return "ERROR"
            End If
            ' TryCount is shared with the inner loop, so answered prompts and empty passes
            ' together reach the limit of 41.
            TryCount += 1
        Loop Until TryCount > 40

        Return "ERROR"
    End Function

    ''' <summary>
    ''' Wholesale variant of chargeThisVodaSectorial on SPV. The request is
    ''' "*666*2*&lt;number&gt;*&lt;amount&gt;*&lt;password&gt;#", and a different Arabic phrase
    ''' marks success.
    ''' </summary>
    Private Function chargeThisVodaWholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If (Not EEnum.Trim.Length = 11) Or (publicdic.ChargePassV.Length < 3) Then
            Return "ERROR"
        End If

        lblInfoRet.Text = ""
        Thread.Sleep(600)
        Dim Str_REC As String
        Str_REC = SPV.ReadExisting
        Thread.Sleep(600)
        Str_REC = SPV.ReadExisting

        Dim SecoOrder As String

        Dim str_all As String
        Dim strColder As String


        str_all = "AT+CUSD=1,""*666*2*" & EEnum.Trim & "*" & EEmony & "*" & publicdic.ChargePassV & "#"",15"
        SPV.WriteLine(str_all & vbCr)
        Thread.Sleep(400)

        Dim TryCount As Integer = 0

        Do
            Thread.Sleep(400)

            ' Same prompt-answering inner loop as in chargeThisVodaSectorial. Each answer sleeps
            ' one second and counts toward the shared limit.
            Do
                Str_REC = SPV.ReadExisting
                If Str_REC.Contains("+CMTI: ""ME"",") Then
                    chkReadME.Checked = True
                End If
                If ((Val(txtControl.Text) = 205) And Len(Str_REC) >= 2) Then
                    txtInfo.Text = Str_REC & vbCrLf & txtInfo.Text
                End If

                If Str_REC.Contains("+CUSD: 1,") Then
                    str_all = "AT+CUSD=1,""" & EEnum.Trim & """,15"
                    SPV.WriteLine(str_all & vbCr)

                    Thread.Sleep(1000)
                    TryCount += 1
                Else
                    Exit Do
                End If

            Loop Until TryCount > 40

            ' The status-0 payload is cut out and decoded exactly as in chargeThisVodaSectorial.
            If Str_REC.Contains("+CUSD: 0,") Then
                Dim ccode As Integer
                ccode = Str_REC.IndexOf("+CUSD: 0,")
                strColder = Str_REC.Substring(ccode + 10, Str_REC.Length - ccode - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim
                ccode = strColder.IndexOf(",")
                SecoOrder = strColder.Substring(0, ccode).Trim.Trim("""").Trim(",").Trim("""")
                Dim bytes() As Byte
                bytes = publicdic.StrToByteArray(SecoOrder.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
                Dim Sss1 As String = System.Text.Encoding.BigEndianUnicode.GetString(bytes)
                lblInfoRet.Text = Sss1
                If Sss1.Contains("لا يمكن اتمام طلبكم") Then
                    txtInfo.Text = "الشحن على الطاير متوقف الان" & vbCrLf & txtInfo.Text
                    Return "ERROR"

                ElseIf Sss1.Contains("تم تحويل رصيد") Then
                    Return "OK"
                Else
                    Return "ERROR"
                End If

            ElseIf (Str_REC.Contains("+CUSD:2")) Or (Str_REC.Contains("+CUSD:4")) Or (Str_REC.Contains("+CUSD: 2")) Or (Str_REC.Contains("+CUSD: 4")) Then
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" & vbCrLf & txtInfo.Text
                Return "ERROR"
            End If
            ' Every outer pass that does not return also counts, so the whole exchange ends after
            ' TryCount passes 40 and returns ERROR.
            TryCount += 1
        Loop Until TryCount > 40

        Return "ERROR"
    End Function

#End Region

End Class
