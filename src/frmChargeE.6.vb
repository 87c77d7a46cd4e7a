' Drives credit transfers through GSM modems on the serial ports SPM, SPE and SPV by sending USSD
' requests with AT+CUSD and polling the replies. There are six functions, two per port, and all
' follow the same path. Each checks the 11-character number and the stored PIN from publicdic,
' drains stale port output, sends the request, then loops over ReadExisting, answering menu
' prompts and classifying the final reply. Results come back as status strings such as "OK",
' "ERROR", "UnKown ERROR" or "Unkown Res", and side effects land in lblInfoRet, txtInfo (newest
' text on top), chkReadME and CancelCharge. Every function uses On Error Resume Next, so a runtime
' error continues with the next statement instead of propagating.
Imports System.Threading
Imports System.Management


Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends one complete USSD request carrying number, amount and PIN to the SPM modem and waits
    ''' for the outcome. It returns "OK" only on a recognised success reply and "ERROR" on a
    ''' recognised failure. After 31 polls that match no branch, the loop ends with "UnKown ERROR".
    ''' </summary>
    Private Function chargeToMobinilSectorial(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        ' Guard: the trimmed number must be exactly 11 characters and publicdic.ChargePassM at
        ' least 3, otherwise nothing is sent to the modem.
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassM.Length < 3 Then Return "ERROR"
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        Dim ret4, ret3, ret041 As String
        ' The two sleep-and-read pairs throw away anything the modem already buffered, so the
        ' Contains checks below only see replies to this request.
        Thread.Sleep(400)
        Dim ret_1 As String = SPM.ReadExisting
        Thread.Sleep(400)
        ret_1 = SPM.ReadExisting
        Dim EE As String
        ' The request text is #105*1*number*amount*1*1*PIN#. The amount comes from
        ' Double.ToString, so 25 gives 25, and the current culture decides the decimal separator
        ' for fractional amounts.
        Dim EEOorg As String = "#105*1*" + EEnum.Trim + "*" + EEmony.ToString + "*1*1*" + publicdic.ChargePassM + "#"
        EE = publicdic.Encode7Bit(EEOorg)
        ' AT+CUSD=1,<string>,15 asks the modem to send the USSD string and report the network's
        ' answer as +CUSD lines; the 15 fills the data coding scheme field.
        ret4 = ("AT+CUSD=1,""" + EE + """,15")
        SPM.WriteLine((ret4 + Chr(13)))
        Thread.Sleep(500)

        Dim I As Int32 = 0
        Do
            Thread.Sleep(500)
            ret3 = SPM.ReadExisting
            ' +CMTI announces a new SMS stored in ME memory; the checkbox flags that for other
            ' code and polling carries on.
            If ret3.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True
            ' Raw modem output is prepended to txtInfo only when txtControl holds 205 and at least
            ' two characters were read.
            If Val(Me.txtControl.Text) = 205 And Len(ret3) >= 2 Then
                txtInfo.Text = ret3 + Chr(13) & Chr(10) & Me.txtInfo.Text
            End If

            ' +CUSD: 1 means the network expects another answer. When the reply also carries one
            ' of these fixed hex fragments, the fixed string 31 is sent back and polling
            ' continues.
            If ret3.Contains("+CUSD: 1,") And ret3.Contains("003100200633") Then
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPM.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD: 1,") And ret3.Contains("D9771D1496974161F1BB4E07D1DF2079798") Then
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPM.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD: 1,") And ret3.Contains("0031003A00200") Then
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPM.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD:2") Or ret3.Contains("+CUSD:4") Or ret3.Contains("+CUSD: 2") Or ret3.Contains("+CUSD: 4") Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" + Chr(13) & Chr(10) + Me.txtInfo.Text
                ' A vendor-specific ^SYSCFG command is sent before giving up; its reply is not
                ' read here.
                SPM.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" + Chr(13))
                Thread.Sleep(300)

                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" + Chr(13) & Chr(10) + Me.txtInfo.Text
                Return "ERROR"
            ElseIf ret3.Contains("+CUSD: 5,") And ret3.Contains("0031003A00200644") Then
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPM.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)

            ElseIf ret3.Contains("+CUSD: 0,") Or ret3.Contains("+CUSD:5") Or ret3.Contains("+CUSD: 5,") Then
                If ret3.Contains("062A06450020062A06460641064A06") Then
                    lblInfoRet.Text = "تم تنفيذ طلبكم"
                    Return "OK"
                ElseIf ret3.Contains("064406270020064A0645064306460020062A06460641064A0630002006370644062806430645002006440639062F06450020064306410627064A06290020062706440") Then
                    txtInfo.Text = "لا يمكن تنفيذ طلبكم لعدم كفاية الرصيد" + Chr(13) & Chr(10) + Me.txtInfo.Text
                    lblInfoRet.Text = "لا يمكن تنفيذ طلبكم لعدم كفاية الرصيد"
                    Return "ERROR"
                ElseIf ret3.Contains("06390641064806270020060C0020064406270020064A0645064306460020062A062D0648064A064400200627064406310635064A062F00200644064706300627002006") Then
                    txtInfo.Text = "عفوا ، لا يمكن تحويل الرصيد لهذا الرقم." + Chr(13) & Chr(10) + Me.txtInfo.Text
                    lblInfoRet.Text = "عفوا ، لا يمكن تحويل الرصيد لهذا الرقم."
                    Return "ERROR"
                Else
                    ' Finds whichever header is present; when both a 0 and a 5 header appear, the
                    ' 0 header is used.
                    Dim I2 As Int32
                    If ret3.Contains("+CUSD: 0,") Then
                        I2 = ret3.IndexOf("+CUSD: 0,")
                    Else
                        I2 = ret3.IndexOf("+CUSD: 5,")
                    End If
                    EE = ""
                    ' Skips the 9-character header plus the opening quote. Example: ret3 = +CUSD:
                    ' 0,"ABCD",15 gives I2 = 0 and the text from index 10, ABCD",15. The comma at
                    ' index 5 then cuts ABCD", and trimming the quote leaves ABCD.
                    Dim EEDe As String = ret3.Substring(I2 + 10, ret3.Length - I2 - 10).Trim.Trim("o").Trim(Chr(13)).Trim(Chr(13)).Trim
                    I2 = EEDe.IndexOf(",")
                    EE = EEDe.Substring(0, I2).Trim.Trim(Chr(34)).Trim(",").Trim(Chr(34))
                    ' The payload goes through publicdic.Decode7Bit, and the decoded text is shown
                    ' in lblInfoRet whatever the outcome.
                    Dim EED As String = publicdic.Decode7Bit(EE)
                    lblInfoRet.Text = EED
                    ' Order matters: the first phrase found decides the result, and only the " is
                    ' being processed" phrase yields OK.
                    If EED IsNot Nothing AndAlso EED.Contains(" is being processed") = True Then
                        lblInfoRet.Text = "تم تنفيذ طلبكم"
                        Return "OK"
                    ElseIf EED.Contains("error occurred while processing") Then
                        txtInfo.Text = "مشكلة بالشحن على الهواء" + Chr(13) & Chr(10) + Me.txtInfo.Text
                        Return "ERROR"
                    ElseIf EED.Contains("Sorry, this amount is not valid") Then
                        txtInfo.Text = "القيمة المطلوبة غير مسموح بها" + Chr(13) & Chr(10) + Me.txtInfo.Text
                        Return "ERROR"
                    ElseIf EED.Contains("cannot be processed") Then
                        txtInfo.Text = "مشكلة بالشحن " + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                        ' CancelCharge is set to -1 only for the "cannot be processed" outcomes;
                        ' the other failures leave it unchanged.
                        CancelCharge = -1
                        Return "ERROR"
                    ElseIf EED.Contains("You request cannot be processed as your") Then
                        txtInfo.Text = "مشكلة بالشحن " + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                        CancelCharge = -1
                        Return "ERROR"
                    ElseIf EED.Contains("This recipient's mobile numbe") Then
                        'ErrorNum
                        txtInfo.Text = EEnum.Trim() + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                        Return "ERROR"
                    Else
                        Return "ERROR"
                    End If
                End If
            Else
                ' An unmatched poll. After 31 of them, about 15.5 seconds of 500 ms waits, the
                ' loop stops.
                I += 1
                If I > 30 Then Exit Do
            End If
        Loop

        Return "UnKown ERROR"
    End Function
    ''' <summary>
    ''' Same send-and-poll pattern as chargeToMobinilSectorial, but with the
    ''' #105*2*number*amount*PIN# request and no prompt answering. The first 2/4 or 0/5 result
    ''' decides the outcome, and a +CUSD: 1 reply just counts as an unmatched poll.
    ''' </summary>
    Private Function chargeToMobinilwholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassM.Length < 3 Then Return "ERROR"
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        Dim ret4, ret3, ret041 As String
        Thread.Sleep(400)
        Dim ret_1 As String = SPM.ReadExisting
        Thread.Sleep(400)
        ret_1 = SPM.ReadExisting
        Dim EE As String
        Dim EEOorg As String = "#105*2*" + EEnum.Trim + "*" + EEmony.ToString + "*" + publicdic.ChargePassM + "#"
        EE = publicdic.Encode7Bit(EEOorg)
        ret4 = ("AT+CUSD=1,""" + EE + """,15")
        SPM.WriteLine((ret4 + Chr(13)))
        Thread.Sleep(500)

        Dim I As Int32 = 0
        Do
            Thread.Sleep(500)
            ret3 = SPM.ReadExisting
            If ret3.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True
            If Val(Me.txtControl.Text) = 205 And Len(ret3) >= 2 Then
                txtInfo.Text = ret3 + Chr(13) & Chr(10) + Me.txtInfo.Text
            End If
            ' Unlike the sectorial variant, no ^SYSCFG command is sent before returning.
            If ret3.Contains("+CUSD:2") Or ret3.Contains("+CUSD:4") Or ret3.Contains("+CUSD: 2") Or ret3.Contains("+CUSD: 4") Then
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" + Chr(13) & Chr(10) + Me.txtInfo.Text
                Return "ERROR"
            ElseIf ret3.Contains("+CUSD: 0,") Or ret3.Contains("+CUSD:5") Or ret3.Contains("+CUSD: 5,") Then
                ' Raw hex fragments are checked before any decoding: the first two return OK and
                ' the third returns ERROR.
                If ret3.Contains("D9775D0E9297E3F5F29C0E4ACF41E272DA7") Then
                    lblInfoRet.Text = "Your request is being processed"
                    Return "OK"
                ElseIf ret3.Contains("062A06450020062A06460641064A063000200637064406280643") Then
                    lblInfoRet.Text = "تم تنفيذ طلبك"
                    Return "OK"
                ElseIf ret3.Contains("0627064406310635064A062F0020064406270020064A0643064106490020") Then
                    lblInfoRet.Text = "الرصيد لا يكفى"
                    Return "ERROR"
                Else
                    Dim I2 As Int32
                    If ret3.Contains("+CUSD: 0,") Then
                        I2 = ret3.IndexOf("+CUSD: 0,")
                    Else
                        I2 = ret3.IndexOf("+CUSD: 5,")
                    End If
                    EE = ""
                    ' Same header-skipping parse as the sectorial function: index I2 + 10 is the
                    ' first payload character after the opening quote.
                    Dim EEDe As String = ret3.Substring(I2 + 10, ret3.Length - I2 - 10).Trim.Trim("o").Trim(Chr(13)).Trim(Chr(13)).Trim
                    I2 = EEDe.IndexOf(",")
                    EE = EEDe.Substring(0, I2).Trim.Trim(Chr(34)).Trim(",").Trim(Chr(34))
                    Dim EED As String = publicdic.Decode7Bit(EE)

                    lblInfoRet.Text = EED
                    ' DoEvents processes pending window messages so lblInfoRet repaints before the
                    ' remaining checks and any later sleeps.
                    Application.DoEvents()
                    If EED.Contains("Your balance is less") Then
                        txtInfo.Text = "الرصيد غير كافى للتحويل" + Chr(13) & Chr(10) + Me.txtInfo.Text
                        Return "ERROR"
                    ElseIf EED.Contains("error occurred while processing") Then
                        txtInfo.Text = "مشكلة بالشحن على الهواء" + Chr(13) & Chr(10) + Me.txtInfo.Text
                        Return "ERROR"
                    ElseIf EED.Contains("cannot be processed") Then
                        txtInfo.Text = "مشكلة بالشحن " + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                        CancelCharge = -1
                        Return "ERROR"
                    ElseIf EED.Contains("You request cannot be processed as your") Then
                        txtInfo.Text = "مشكلة بالشحن " + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                        CancelCharge = -1
                        Return "ERROR"
                    ElseIf EED.Contains("This recipient's mobile numbe") Then
                        'ErrorNum
                        txtInfo.Text = EEnum.Trim() + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                        Return "ERROR"
                    ElseIf EED.Contains(" is being processed") Then
                        Return "OK"
                    Else
                        Return "ERROR"
                    End If
                End If
            End If
            ' Every poll that does not return reaches here, so at most 31 polls run.
            I += 1
            If I > 30 Then Exit Do
        Loop

        Return "UnKown ERROR"
    End Function
    ''' <summary>
    ''' Walks a menu on SPE. It opens the session with *344*1*PIN#, then answers each prompt it
    ''' recognises by a fixed hex fragment, sending the amount, the number or the fixed string 31.
    ''' Each poll is matched on its own, so prompts are answered in whatever order they arrive.
    ''' </summary>
    Private Function chargeThisEtislatSectorial(ByVal EE As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EE.Trim.Length <> 11 Or publicdic.ChargePassE.Length < 3 Then Return "ERROR"
        Dim ret4, ret3, ret041 As String

        ' There is only one drain read here, after a 1 s wait, rather than two 400 ms reads as
        ' elsewhere.
        Thread.Sleep(1000)

        Dim ret_1 As String = SPE.ReadExisting
        Dim I2 As Integer, I3 As Integer
        Dim EEDe, EEN As String
        Dim Rowclomn2 As Integer = 1
        Dim EED As String

        Dim EEOrg As String
        EEOrg = "*344*1*" + publicdic.ChargePassE + "#"
        ret041 = publicdic.Encode7Bit(EEOrg)
        ret4 = ("AT+CUSD=1,""" + ret041 + """,15")
        SPE.WriteLine((ret4 + Chr(13)))
        ' A 2 s pause follows the opening request before polling starts.
        Thread.Sleep(2000)
        Dim I As Integer = 0
        Do
            Thread.Sleep(600)
            ret3 = SPE.ReadExisting
            If ret3.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True

            ' Prompt fragments are matched anywhere in the raw reply without checking the result
            ' code.
            If ret3.Contains("0031002D06310635064A062F000A0032002D06270642064806490020064306270631062A002006") Then
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(600)
            ElseIf ret3.Contains("0627062F062E06440020062706440642064A0645062900200020") Then
                'Enter the amount you want to transfer: 
                EEOrg = EEmony.ToString
                ret041 = publicdic.Encode7Bit(EEOrg)
                ret4 = ("AT+CUSD=1,""" + ret041 + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(600)
            ElseIf ret3.Contains("0627062F062E064400200631064206450020062706440645062D0645064806440020002") Then
                'Enter the mobile number: 
                EEOrg = EE.Trim
                ret041 = publicdic.Encode7Bit(EEOrg)
                ret4 = ("AT+CUSD=1,""" + ret041 + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(600)
            ElseIf ret3.Contains("0633064A062A06450020062A062D0648064A064400") Then
                'Sure To Transfer.?
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(600)
            ElseIf ret3.Contains("064106340644062A002006270644063906450644064A062900200020064406270020064A0645064306460020062706440634062D06460020064406460641063300200627064406390645064A0644002006280646064106330020062706440642064A06450629002006450631062A064A064600200645062A062A06270644064A062A064A0646") Then
                lblInfoRet.Text = "تمت العملية"
                Return "OK"
            ElseIf ret3.Contains("+CUSD: 0,") Then
                'Processed
                I2 = ret3.IndexOf("+CUSD: 0,")
                ' Same header-skipping parse as the other functions; here the payload is a hex
                ' string.
                EEDe = ret3.Substring(I2 + 10, ret3.Length - I2 - 10).Trim.Trim("o").Trim(Chr(13)).Trim(Chr(13)).Trim
                I2 = EEDe.IndexOf(",")
                EEN = EEDe.Substring(0, I2).Trim.Trim(Chr(34)).Trim(Chr(44)).Trim(Chr(34))
                ' publicdic.StrToByteArray turns the payload into bytes that are later read as
                ' big-endian UTF-16 text.
                Dim EEChargeResult As Byte() = publicdic.StrToByteArray(EEN.Trim(Chr(34)).Trim(",").Trim(Chr(34)))


                ' This fixed fragment is tested on the remaining reply before decoding, and
                ' reports a transfer failure.
                If EEDe.Contains("4379999CA683A8F2B07B6E2ECB41E6709A5D26BB4045B9FC2DD7818A52E9530A") Then
                    'ErrorNum
                    txtInfo.Text = "Credit Transfer failed. Error: ERROR" + Chr(13) & Chr(10) + Me.txtInfo.Text
                    lblInfoRet.Text = "Credit Transfer failed. Error: ERROR"
                    Return "ERROR"
                End If
                EED = ""
                ' The decoded text is shown, then matched against Arabic and English phrases; only
                ' the success phrase returns OK.
                EED = System.Text.Encoding.BigEndianUnicode.GetString(EEChargeResult)
                lblInfoRet.Text = EED
                If EED.Contains("تمت العملية بنجاح") Then
                    Return "OK"
                ElseIf EED.Contains("Insufficient credit") = True Then
                    txtInfo.Text = "لا يوجد رصيد كافى لتنفيذ العملية" + Chr(13) & Chr(10) + Me.txtInfo.Text
                    ' Two lines are prepended, so the decoded text ends up above the fixed notice.
                    txtInfo.Text = EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                    Return "ERROR"
                ElseIf EED.Contains("فشلت العملية") = True Then
                    txtInfo.Text = EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                    Return "ERROR"
                Else
                    Return "ERROR"
                End If

            Else
                ' Only unrecognised polls count here; 21 of them at 600 ms each end the loop.
                I += 1
                If I > 20 Then Exit Do
            End If
        Loop

        ' A timeout returns plain ERROR, the same string as a recognised failure.
        Return "ERROR"

    End Function
    ''' <summary>
    ''' Menu-driven like chargeThisEtislatSectorial, but opened with a fixed pre-encoded string sent
    ''' as is, without Encode7Bit. Each prompt branch here also requires a matching result header.
    ''' The PIN from publicdic.ChargePassE is sent only when its prompt appears.
    ''' </summary>
    Private Function chargeThisEtislatwholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassE.Length < 3 Then Return "ERROR"
        lblCSNum.Text = EEnum
        lblCSMony.Text = EEmony
        Dim ret4, ret3, ret041 As String
        Thread.Sleep(400)

        Dim ret_1 As String = SPE.ReadExisting
        Thread.Sleep(400)
        ret_1 = SPE.ReadExisting
        Dim EEDe, EE As String
        Dim Rowclomn2 As Integer = 1
        Dim EED As String

        Dim EEOrg As String = "AA198DA6A28D00"
        ret4 = ("AT+CUSD=1,""" + EEOrg + """,15")
        SPE.WriteLine((ret4 + Chr(13)))
        Thread.Sleep(600)
        Dim I As Integer = 0
        Do
            Thread.Sleep(600)
            ret3 = SPE.ReadExisting
            If ret3.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True
            If Val(Me.txtControl.Text) = 205 And Len(ret3) >= 2 Then
                txtInfo.Text = ret3 + Chr(13) & Chr(10) + Me.txtInfo.Text
            End If

            ' Each matched prompt gets one answer and polling continues. Number, amount and PIN
            ' answers pass through Encode7Bit, while the confirmation answer is the fixed string
            ' 31.
            If ret3.Contains("+CUSD: 1,") And ret3.Contains("206450020062706440645062D") Then
                'Enter Your Mobile Number:
                EEOrg = EEnum.Trim
                ret041 = publicdic.Encode7Bit(EEOrg)
                ret4 = ("AT+CUSD=1,""" + ret041 + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD: 1,") And ret3.Contains("440642064A06450629002006") Then
                'Select Recharge Amount:
                EEOrg = EEmony.ToString
                ret041 = publicdic.Encode7Bit(EEOrg)
                ret4 = ("AT+CUSD=1,""" + ret041 + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD: 1,") And ret3.Contains("4064506290020062706440633") Then
                'Enter Your PIN Number:
                EEOrg = publicdic.ChargePassE
                ret041 = publicdic.Encode7Bit(EEOrg)
                ret4 = ("AT+CUSD=1,""" + ret041 + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD: 1,") And ret3.Contains("0633064A062A06450020062A062D0648064A06") Then
                'Sure To Transfer.?
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD: 5,") And ret3.Contains("0633064A062A06450020062A062D0648064A06") Then
                'Sure To Transfer.?
                ret4 = ("AT+CUSD=1,""" + "31" + """,15")
                SPE.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(500)
            ElseIf ret3.Contains("+CUSD:2") Or ret3.Contains("+CUSD:4") Or ret3.Contains("+CUSD: 2") Or ret3.Contains("+CUSD: 4") Then
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" + Chr(13) & Chr(10) + Me.txtInfo.Text
                Return "ERROR"
            ElseIf ret3.Contains("+CUSD: 0,") Or ret3.Contains("+CUSD:5") Or ret3.Contains("+CUSD: 5,") Then
                Dim I2 As Int32
                If ret3.Contains("+CUSD: 0,") Then
                    I2 = ret3.IndexOf("+CUSD: 0,")
                Else
                    I2 = ret3.IndexOf("+CUSD: 5,")
                End If

                EEDe = ret3.Substring(I2 + 10, ret3.Length - I2 - 10).Trim.Trim("o").Trim(Chr(13)).Trim(Chr(13)).Trim
                I2 = EEDe.IndexOf(",")
                EE = EEDe.Substring(0, I2).Trim.Trim(Chr(34)).Trim(Chr(44)).Trim(Chr(34))
                Dim EEChargeResult As Byte() = publicdic.StrToByteArray(EE.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
                If EEDe.Contains("4379999CA683A8F2B07B6E2ECB41E6709A5D26BB4045B9FC2DD7818A52E9530A") Then
                    'ErrorNum
                    txtInfo.Text = "Credit Transfer failed. Error: ERROR" + Chr(13) & Chr(10) + Me.txtInfo.Text
                    lblInfoRet.Text = "Credit Transfer failed. Error: ERROR"
                    Return "ERROR"
                End If
                EED = System.Text.Encoding.BigEndianUnicode.GetString(EEChargeResult)
                lblInfoRet.Text = EED
                ' Success is judged on a fixed fragment in the raw reply, not on the decoded text.
                If ret3.Contains("062A0645062A002006270644063906450644064A0629002006") Then
                    Return "OK"
                ElseIf EED.Contains("error occurred while processing") Then
                    txtInfo.Text = "مشكلة بالشحن على الهواء" + Chr(13) & Chr(10) + Me.txtInfo.Text
                    Return "ERROR"
                ElseIf EED.Contains("cannot be processed") Then
                    txtInfo.Text = "مشكلة بالشحن " + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                    CancelCharge = -1
                    Return "ERROR"
                ElseIf EED.Contains("You request cannot be processed as your") Then
                    txtInfo.Text = "مشكلة بالشحن " + Chr(13) & Chr(10) + EED + Chr(13) & Chr(10) + Me.txtInfo.Text
                    CancelCharge = -1
                    Return "ERROR"
                Else
                    ' An unrecognised final reply returns Unkown Res, which differs from the
                    ' UnKown ERROR returned on timeout, so callers can tell the two apart.
                    Return "Unkown Res"
                End If
            Else
                ' 31 unmatched polls of 600 ms each end the loop.
                I += 1
                If I > 30 Then Exit Do
            End If
        Loop
        Return "UnKown ERROR"
    End Function
    ''' <summary>
    ''' Sends the whole request as plain text in one AT+CUSD command on SPV, not through Encode7Bit.
    ''' Any +CUSD: 1 follow-up is answered with the number, and the first +CUSD: 0 reply decides the
    ''' result.
    ''' </summary>
    Private Function chargeThisVodaSectorial(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassV.Length < 3 Then Return "ERROR"
        lblInfoRet.Text = ""
        Dim ret4, ret3, ret041 As String
        Thread.Sleep(400)

        Dim ret_1 As String = SPV.ReadExisting
        Thread.Sleep(400)
        ret_1 = SPV.ReadExisting

        ' With amount 25 the string reads *666*<number>*25*<PIN>#; CStr follows the current
        ' culture for fractional amounts.
        ret4 = ("AT+CUSD=1,""" + "*666*" + EEnum.Trim + "*" + CStr(EEmony) + "*" + publicdic.ChargePassV + "#" + """,15")
        SPV.WriteLine((ret4 + Chr(13)))
        Thread.Sleep(400)
        Dim I As Integer = 0
        Do
            Thread.Sleep(500)
' Jump target for the prompt branch below, so the port is read again without the loop's 500 ms
' wait.
TryAgain3:
            ret3 = SPV.ReadExisting
            If ret3.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True
            If Val(Me.txtControl.Text) = 205 And Len(ret3) >= 2 Then
                txtInfo.Text = ret3 + Chr(13) & Chr(10) + Me.txtInfo.Text
            End If

            If ret3.Contains("+CUSD: 1,") Then
                ret4 = ("AT+CUSD=1,""" + EEnum.Trim + """,15")
                SPV.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(1000)
                ' This jumps past the loop's own sleep but counts in I. Each prompt is answered
                ' and the port is read again after the 1000 ms wait.
                I += 1
                If I <= 40 Then GoTo TryAgain3
            End If

            ' Only result 0 is parsed. A result-5 reply has no branch of its own and just counts
            ' as an unmatched poll.
            If ret3.Contains("+CUSD: 0,") Then
                Dim I2 As Int32 = ret3.IndexOf("+CUSD: 0,")
                Dim EEDe As String = ret3.Substring(I2 + 10, ret3.Length - I2 - 10).Trim.Trim("o").Trim(Chr(13)).Trim(Chr(13)).Trim
                I2 = EEDe.IndexOf(",")
                Dim EEN As String = EEDe.Substring(0, I2).Trim.Trim(Chr(34)).Trim(Chr(44)).Trim(Chr(34))
                Dim EEChargeResult As Byte() = publicdic.StrToByteArray(EEN.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
                ' Payload bytes are read as big-endian UTF-16 and shown in lblInfoRet before the
                ' phrase checks.
                Dim EED As String = System.Text.Encoding.BigEndianUnicode.GetString(EEChargeResult)
                lblInfoRet.Text = EED
                ' Only the second phrase returns OK. The first also writes a notice to txtInfo,
                ' and any other text returns ERROR without a log line.
                If EED.Contains("لا يمكن اتمام طلبكم") Then
                    txtInfo.Text = "الشحن على الطاير متوقف الان" + Chr(13) & Chr(10) + Me.txtInfo.Text()
                    Return "ERROR"
                ElseIf EED.Contains("طلبك قيد التنفيذ") Then
                    Return "OK"
                Else
                    Return "ERROR"
                End If

            ElseIf ret3.Contains("+CUSD:2") Or ret3.Contains("+CUSD:4") Or ret3.Contains("+CUSD: 2") Or ret3.Contains("+CUSD: 4") Then
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" + Chr(13) & Chr(10) + Me.txtInfo.Text
                Return "ERROR"
            Else
                I += 1
                ' Prompt answers and unmatched polls share I, so together they are capped at about
                ' 41.
                If I > 40 Then Exit Do
            End If
        Loop

        Return "ERROR"
    End Function
    ''' <summary>
    ''' Same flow as chargeThisVodaSectorial with the *666*2* prefix; success requires a different
    ''' decoded phrase.
    ''' </summary>
    Private Function chargeThisVodaWholesale(ByVal EEnum As String, ByVal EEmony As Double) As String
        On Error Resume Next
        If EEnum.Trim.Length <> 11 Or publicdic.ChargePassV.Length < 3 Then Return "ERROR"
        lblInfoRet.Text = ""
        Dim ret4, ret3, ret041 As String
        Thread.Sleep(400)

        Dim ret_1 As String = SPV.ReadExisting
        Thread.Sleep(400)
        ret_1 = SPV.ReadExisting

        ret4 = ("AT+CUSD=1,""" + "*666*2*" + EEnum.Trim + "*" + CStr(EEmony) + "*" + publicdic.ChargePassV + "#" + """,15")
        SPV.WriteLine((ret4 + Chr(13)))
        Thread.Sleep(400)
        Dim I As Integer = 0
        Do
            Thread.Sleep(500)
TryAgain3:
            ret3 = SPV.ReadExisting
            If ret3.Contains("+CMTI: ""ME"",") Then chkReadME.Checked = True
            If Val(Me.txtControl.Text) = 205 And Len(ret3) >= 2 Then
                txtInfo.Text = ret3 + Chr(13) & Chr(10) + Me.txtInfo.Text
            End If

            If ret3.Contains("+CUSD: 1,") Then
                ret4 = ("AT+CUSD=1,""" + EEnum.Trim + """,15")
                SPV.WriteLine((ret4 + Chr(13)))
                Thread.Sleep(1000)
                I += 1
                If I <= 40 Then GoTo TryAgain3
            End If

            If ret3.Contains("+CUSD: 0,") Then
                Dim I2 As Int32 = ret3.IndexOf("+CUSD: 0,")
                Dim EEDe As String = ret3.Substring(I2 + 10, ret3.Length - I2 - 10).Trim.Trim("o").Trim(Chr(13)).Trim(Chr(13)).Trim
                I2 = EEDe.IndexOf(",")
                Dim EEN As String = EEDe.Substring(0, I2).Trim.Trim(Chr(34)).Trim(Chr(44)).Trim(Chr(34))
                Dim EEChargeResult As Byte() = publicdic.StrToByteArray(EEN.Trim(Chr(34)).Trim(",").Trim(Chr(34)))
                Dim EED As String = System.Text.Encoding.BigEndianUnicode.GetString(EEChargeResult)
                lblInfoRet.Text = EED
                If EED.Contains("لا يمكن اتمام طلبكم") Then
                    txtInfo.Text = "الشحن على الطاير متوقف الان" + Chr(13) & Chr(10) + Me.txtInfo.Text()
                    Return "ERROR"
                ElseIf EED.Contains("تم تحويل رصيد") Then
                    Return "OK"
                Else
                    Return "ERROR"
                End If

            ElseIf ret3.Contains("+CUSD:2") Or ret3.Contains("+CUSD:4") Or ret3.Contains("+CUSD: 2") Or ret3.Contains("+CUSD: 4") Then
                txtInfo.Text = "اعد المحاولة مرة اخرى ان لم يصل الرصيد" + Chr(13) & Chr(10) + Me.txtInfo.Text
                Return "ERROR"
            Else
                I += 1
                If I > 40 Then Exit Do
            End If
        Loop

        ' Reached only after the poll limit. It returns plain ERROR rather than the UnKown ERROR
        ' used by chargeToMobinilSectorial, chargeToMobinilwholesale and
        ' chargeThisEtislatwholesale.
        Return "ERROR"
    End Function
End Class
