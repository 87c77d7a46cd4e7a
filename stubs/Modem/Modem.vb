' FenveTo.Modem: a stand-in for one GSM USB modem (Huawei-style AT command set) with its SIM and
' its carrier's e-top-up service, for running and testing FenveTo on a machine with no modems.
'
' It reads AT commands on standard input (ending in CR, LF or CRLF) and writes each reply, with
' its final OK, to standard output in one flushed write. socat puts it behind a pseudo-terminal
' linked as COMn in FenveTo's folder (see run.sh):
'   socat PTY,link=COM4,raw,echo=0 EXEC:"mono Modem.exe --carrier 60201 --imei 358000000000001 --pin 1234 --balance 500 --inbox inbox/M"
'
' Options (--name value):
'   --carrier     60201 Mobinil, 60202 Vodafone, 60203 Etisalat (required)
'   --imei        15 digits (default 35800000000000 + last digit of the carrier)
'   --imsi        default carrier + "0" + the last 9 IMEI digits, never holding another "6020x"
'   --pin         the carrier PIN for transfers and balance queries (default 1234)
'   --balance     the e-top-up balance in EGP (default 500)
'   --inbox       folder polled for incoming SMS (default: none)
'   --csq         signal quality 0-31 (default 20)
'   --ussd-delay  ms between the OK of AT+CUSD and the network's +CUSD line (default 500)
'
' Inbox: each file dropped into the folder is one received SMS. UTF-8 text; the first line is
' the sender (e.g. +201001234567 or Etisalat), the other lines are the body, joined with single
' spaces. Files whose name starts with "." or ends in ".tmp" are skipped (write them under such a
' name, then rename). Files are taken in name order whenever a command arrives, and deleted.
'
' SMS are kept in text mode as a Huawei modem shows them: an English body as plain text, a body
' with any non-ASCII character as UCS-2 hex (uppercase). Every incoming SMS, from the inbox or
' from the carrier after a transfer, goes to the SIM store "SM" (30 slots, lowest free index
' first): all three screens read SM by default (Mobinil and Etisalat with AT+CMGR, Vodafone with
' AT+CMGL), while "ME" (100 slots) is read only when the screen's "read ME" box is ticked.
'
' USSD replies are worked out from the decoded request (Mobinil and Etisalat send GSM 7-bit packed
' hex, Vodafone plain text). English answers are sent packed (dcs 15), Arabic ones as UCS-2 hex
' (dcs 72). A request starting with * or # opens a new dialogue; anything else answers the open
' prompt ("+CUSD: 1"). Services:
'   Mobinil  #105*1*num*amount*1*1*PIN#  retail, confirmed by "1"   #105*2*num*amount*PIN#  wholesale
'            #100*5*8*1*2#  balance, sent back as an SMS
'   Vodafone *666*num*amount*PIN#  retail   *666*2*num*amount*PIN#  wholesale   *666*6*PIN#  balance
'   Etisalat *344*1*PIN*1*amount*num*1*1#  retail; items left out are prompted for (*344*1*PIN# opens
'            the menu), items past the confirming 1 are ignored
'            *344*4#  wholesale dialogue (number, value, password, confirmation)   *344*2*PIN#  balance

Module Modem

    Private Class Sms
        Public Stat As String, Sender As String, Body As String, Time As Date
    End Class

    Private Carrier As String, Imei As String, Imsi As String, CarrierPin As String
    Private Balance As Double, Inbox As String = "", Csq As Integer = 20
    Private UssdDelay As Integer = 500

    Private ReadOnly Gate As New Object             ' guards state and standard output
    Private Output As Stream
    Private ReadOnly Stores As New Dictionary(Of String, Sms()) From {{"SM", New Sms(29) {}}, {"ME", New Sms(99) {}}}
    Private Mem1 As String = "SM", Mem2 As String = "SM", Mem3 As String = "SM"
    Private Session As List(Of String)               ' fields of the open USSD dialogue
    Private ComposeTo As String, Composing As StringBuilder ' AT+CMGS text being typed
    Private InCall As Boolean, TxNumber As Integer = 778000, MsgRef As Integer
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly OkTail As String = vbCrLf & vbCrLf & "OK" & vbCrLf

    Sub Main(args As String())
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For i = 0 To args.Length - 2 Step 2
            opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        If Not opt.TryGetValue("carrier", Carrier) OrElse Not {"60201", "60202", "60203"}.Contains(Carrier) Then
            Console.Error.WriteLine("usage: Modem.exe --carrier 60201|60202|60203 [--imei N] [--imsi N] [--pin P] [--balance EGP] [--inbox DIR] [--csq N] [--ussd-delay MS]")
            Environment.Exit(2)
        End If
        Imei = Opt1(opt, "imei", "35800000000000" & Carrier.Substring(4))
        Imsi = Opt1(opt, "imsi", Carrier & "0" & Imei.Substring(Math.Max(0, Imei.Length - 9)))
        If Imsi.Substring(1).Contains("6020") Then Imsi = Carrier & "0123457890"
        CarrierPin = Opt1(opt, "pin", "1234")
        Balance = Double.Parse(Opt1(opt, "balance", "500"), Inv)
        Inbox = Opt1(opt, "inbox", "")
        Csq = CInt(Opt1(opt, "csq", "20"))
        UssdDelay = CInt(Opt1(opt, "ussd-delay", "500"))
        If Inbox <> "" Then Directory.CreateDirectory(Inbox)
        Log($"ready: IMSI {Imsi} IMEI {Imei} PIN {CarrierPin} balance {Money(Balance)} inbox '{Inbox}'")

        Dim input = Console.OpenStandardInput()
        Output = Console.OpenStandardOutput()
        Dim line As New StringBuilder, buf(1023) As Byte
        Do
            Dim n = input.Read(buf, 0, buf.Length)
            If n <= 0 Then Exit Do
            For k = 0 To n - 1
                Dim c = ChrW(buf(k))
                SyncLock Gate
                    If Composing IsNot Nothing Then
                        If c = ChrW(26) Then
                            SmsSent()
                        ElseIf c = ChrW(27) Then
                            Composing = Nothing : Send(vbCrLf & "OK" & vbCrLf)
                        Else
                            Composing.Append(c)
                        End If
                    ElseIf c = vbCr OrElse c = vbLf Then
                        Dim cmd = line.ToString().Trim()
                        line.Clear()
                        If cmd <> "" Then
                            Try
                                Handle(cmd)
                            Catch ex As Exception
                                Log("failed: " & ex.ToString())
                                Send(vbCrLf & "ERROR" & vbCrLf)
                            End Try
                        End If
                    Else
                        line.Append(c)
                    End If
                End SyncLock
            Next
        Loop
        Log("input closed, exiting")
    End Sub

    Private Function Opt1(opt As Dictionary(Of String, String), key As String, def As String) As String
        Dim v As String = Nothing
        Return If(opt.TryGetValue(key, v), v, def)
    End Function

    ' ---------------------------------------------------------------- AT commands
    Private Sub Handle(cmd As String)
        Log("<- " & cmd)
        TakeInbox()
        Dim u = cmd.ToUpperInvariant()
        If Not u.StartsWith("AT") Then Return                 ' line noise: a modem ignores it
        Dim eq = cmd.IndexOf("="c)
        Dim arg = If(eq >= 0, cmd.Substring(eq + 1), "")
        Select Case True
            Case u = "AT", u.StartsWith("ATE"), u.StartsWith("ATZ"), u.StartsWith("ATV"), u.StartsWith("ATH"),
                 u.StartsWith("AT+CLIP"), u.StartsWith("AT+CMGF"), u.StartsWith("AT+CNMI"), u.StartsWith("AT+CMEE"),
                 u.StartsWith("AT+CSCS"), u.StartsWith("AT+CFUN"), u.StartsWith("AT^")
                Reply("")                                      ' echo stays off: ATE1 only answers OK
            Case u = "AT+CIMI"
                Reply(Imsi)
            Case u = "AT+CGSN", u = "AT+GSN"
                Reply(Imei)
            Case u = "AT+CSQ"
                Reply("+CSQ: " & Csq & ",99")
            Case u.StartsWith("ATD")
                InCall = True
                Send(vbCrLf & "OK" & vbCrLf & vbCrLf & "^ORIG:1,0" & vbCrLf & vbCrLf & "^CONF:1" & vbCrLf)
            Case u = "AT+CHUP"
                Send(vbCrLf & "OK" & vbCrLf & If(InCall, vbCrLf & "^CEND:1,0,104,16" & vbCrLf, ""))
                InCall = False
            Case u.StartsWith("AT+CPMS")
                Cpms(u, arg)
            Case u.StartsWith("AT+CMGR=")
                Cmgr(arg)
            Case u.StartsWith("AT+CMGL")
                Cmgl(arg)
            Case u.StartsWith("AT+CMGD=")
                Cmgd(arg)
            Case u.StartsWith("AT+CMGS=")
                ComposeTo = arg.Trim().Trim(""""c)
                Composing = New StringBuilder
                Send(vbCrLf & "> ")
            Case u.StartsWith("AT+CUSD")
                Cusd(arg)
            Case Else
                Send(vbCrLf & "ERROR" & vbCrLf)
        End Select
    End Sub

    Private Sub Reply(info As String)
        Send(If(info = "", vbCrLf & "OK" & vbCrLf, vbCrLf & info & OkTail))
    End Sub

    Private Sub Send(text As String)
        SyncLock Gate
            Dim b = Encoding.ASCII.GetBytes(text)
            Output.Write(b, 0, b.Length)
            Output.Flush()
            Log("-> " & text)
        End SyncLock
    End Sub

    ' Writes make() after ms milliseconds, built at that moment.
    Private Sub Later(ms As Integer, make As Func(Of String))
        If ms <= 0 Then Send(make()) : Return
        Dim t As New Thread(Sub()
                                Thread.Sleep(ms)
                                SyncLock Gate
                                    Try
                                        Send(make())
                                    Catch ex As Exception
                                        Log("failed: " & ex.ToString())
                                    End Try
                                End SyncLock
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Log(s As String)
        Console.Error.WriteLine(Date.Now.ToString("HH:mm:ss.fff", Inv) & " " & Carrier & " " &
                                s.Replace(vbCr, "\r").Replace(vbLf, "\n"))
    End Sub

    ' ---------------------------------------------------------------- SMS storage
    Private Sub Cpms(u As String, arg As String)
        If u.EndsWith("=?") Then
            Reply("+CPMS: (""SM"",""ME""),(""SM"",""ME""),(""SM"",""ME"")") : Return
        End If
        If u.EndsWith("?") Then
            Reply("+CPMS: " & String.Join(",", {Mem1, Mem2, Mem3}.Select(Function(m) """" & m & """," & Used(m) & "," & Stores(m).Length)))
            Return
        End If
        Dim names = arg.Split(","c).Select(Function(s) s.Trim().Trim(""""c).ToUpperInvariant()).ToArray()
        If names.Any(Function(s) Not Stores.ContainsKey(s)) Then Send(vbCrLf & "+CMS ERROR: 302" & vbCrLf) : Return
        Mem1 = names(0)
        If names.Length > 1 Then Mem2 = names(1)
        If names.Length > 2 Then Mem3 = names(2)
        Dim mems = {Mem1, Mem2, Mem3}
        ' Answered at once, as a modem does: the screens take the first "+CPMS:" in their buffer.
        TakeInbox()
        Send(vbCrLf & "+CPMS: " & String.Join(",", mems.Select(Function(x) Used(x) & "," & Stores(x).Length)) & OkTail)
    End Sub

    Private Function Used(store As String) As Integer
        Return Stores(store).Count(Function(x) x IsNot Nothing)
    End Function

    Private Function Slot(arg As String) As Integer     ' -1 when not a valid index of Mem1
        Dim i As Integer
        If Integer.TryParse(arg.Split(","c)(0).Trim(), i) AndAlso i >= 0 AndAlso i < Stores(Mem1).Length Then Return i
        Return -1
    End Function

    Private Function Header(m As Sms) As String
        Return """" & m.Stat & """,""" & m.Sender & """,,""" & m.Time.ToString("yy\/MM\/dd,HH:mm:ss", Inv) & "+08"""
    End Function

    Private Sub Cmgr(arg As String)
        Dim i = Slot(arg)
        If i < 0 Then Send(vbCrLf & "+CMS ERROR: 321" & vbCrLf) : Return
        Dim m = Stores(Mem1)(i)
        If m Is Nothing Then Reply("") : Return
        Reply("+CMGR: " & Header(m) & vbCrLf & m.Body)
        If m.Stat = "REC UNREAD" Then m.Stat = "REC READ"
    End Sub

    Private Sub Cmgl(arg As String)
        Dim want = arg.Trim().Trim(""""c).ToUpperInvariant()
        Dim all = want = "" OrElse want = "ALL" OrElse want = "4"
        Dim items As New List(Of String)
        Dim box = Stores(Mem1)
        For i = 0 To box.Length - 1
            Dim m = box(i)
            If m IsNot Nothing AndAlso (all OrElse m.Stat = want) Then
                items.Add("+CMGL: " & i & "," & Header(m) & vbCrLf & m.Body)
                If m.Stat = "REC UNREAD" Then m.Stat = "REC READ"
            End If
        Next
        Reply(String.Join(vbCrLf, items))
    End Sub

    Private Sub Cmgd(arg As String)
        Dim parts = arg.Split(","c)
        Dim flag = If(parts.Length > 1, CInt(Val(parts(1))), 0)
        Dim box = Stores(Mem1)
        If flag > 0 Then                                   ' 1-3: every read message, 4: all
            For i = 0 To box.Length - 1
                If box(i) IsNot Nothing AndAlso (flag >= 4 OrElse box(i).Stat <> "REC UNREAD") Then box(i) = Nothing
            Next
            Reply("") : Return
        End If
        Dim k = Slot(arg)
        If k < 0 Then Send(vbCrLf & "+CMS ERROR: 321" & vbCrLf) : Return
        box(k) = Nothing
        Reply("")
    End Sub

    Private Sub SmsSent()
        Dim text = Composing.ToString().Trim(ControlChars.Cr, ControlChars.Lf)
        Composing = Nothing
        MsgRef = (MsgRef + 1) Mod 256
        Log($"SMS sent to {ComposeTo}: {text}")
        Reply("+CMGS: " & MsgRef)
    End Sub

    ' Puts a received SMS into the SIM store; False when it is full.
    Private Function Store(sender As String, body As String) As Boolean
        Dim s = Stores("SM")
        Dim i = Array.IndexOf(s, Nothing)
        If i < 0 Then Log("SIM store full, SMS kept back: " & body) : Return False
        Dim shown = If(body.Any(Function(ch) AscW(ch) > 127), Ucs2(body), body)
        s(i) = New Sms With {.Stat = "REC UNREAD", .Sender = sender, .Body = shown, .Time = Date.Now}
        Log($"SMS stored at SM {i} from {sender}: {body}")
        Return True
    End Function

    Private Sub TakeInbox()
        If Inbox = "" OrElse Not Directory.Exists(Inbox) Then Return
        For Each f In Directory.GetFiles(Inbox).OrderBy(Function(x) x, StringComparer.Ordinal)
            Dim name = Path.GetFileName(f)
            If name.StartsWith(".") OrElse name.EndsWith(".tmp") Then Continue For
            If Array.IndexOf(Stores("SM"), Nothing) < 0 Then Return
            Dim lines As String()
            Try
                lines = File.ReadAllLines(f, Encoding.UTF8)
                File.Delete(f)
            Catch ex As IOException
                Continue For                                   ' still being written: next time
            End Try
            If lines.Length = 0 Then Continue For
            Store(lines(0).Trim(), String.Join(" ", lines.Skip(1).Select(Function(x) x.Trim()).Where(Function(x) x <> "")))
        Next
    End Sub

    ' ---------------------------------------------------------------- USSD
    Private Sub Cusd(arg As String)
        Dim q1 = arg.IndexOf(""""c), q2 = arg.LastIndexOf(""""c)
        If arg.Trim().StartsWith("2") Then Session = Nothing ' cancel the dialogue
        If q1 < 0 OrElse q2 <= q1 Then Reply("") : Return
        Dim raw = arg.Substring(q1 + 1, q2 - q1 - 1)
        Dim text = If(Carrier <> "60202" AndAlso IsHex(raw), Unpack(raw), raw)
        Reply("")
        Log("USSD request: " & text)
        Dim answer = Ussd(text)
        Later(UssdDelay, Function() answer)
    End Sub

    Private Function Ussd(text As String) As String
        Dim f As List(Of String)
        If text.StartsWith("*") OrElse text.StartsWith("#") Then
            f = text.Trim("*"c, "#"c).Split("*"c).ToList()
        ElseIf Session IsNot Nothing Then
            f = Session
            f.Add(text.Trim())
        Else
            Return vbCrLf & "+CUSD: 4" & vbCrLf          ' no dialogue open: not supported
        End If
        Session = Nothing
        Select Case Carrier
            Case "60201" : Return Mobinil(f)
            Case "60202" : Return Vodafone(f)
            Case Else : Return Etisalat(f)
        End Select
    End Function

    Private Function Mobinil(f As List(Of String)) As String
        Dim code = String.Join("*", f)
        If f(0) = "105" AndAlso f.Count >= 7 AndAlso f(1) = "1" Then
            If f.Count = 7 Then Return Ask(f, $"You are about to recharge {f(3)} EGP to {f(2)}. Reply 1 to confirm or 2 to cancel.")
            If f(7) <> "1" Then Return Final("Your request has been cancelled. Thank you.")
            Return MobinilTransfer(False, f(2), f(3), f(6))
        ElseIf f(0) = "105" AndAlso f.Count = 5 AndAlso f(1) = "2" Then
            Return MobinilTransfer(True, f(2), f(3), f(4))
        ElseIf code = "100*5*8*1*2" Then
            Store("Mobinil", $"Your balance for the product(s) eTopUp: {Money(Balance)} EGP")
            Return Final("Your request is being processed. You will receive an SMS with your balance shortly.")
        End If
        Return Final("An error occurred while processing your request. Please check the code and try again.")
    End Function

    Private Function MobinilTransfer(wholesale As Boolean, num As String, amount As String, pin As String) As String
        Dim a As Double
        Select Case Transfer(num, amount, pin, a)
            Case "PIN" : Return Final("Your request cannot be processed as your PIN is not correct. Please check it and try again.")
            Case "NUM" : Return Final("This recipient's mobile number is not valid. Please check it and try again.")
            Case "AMT" : Return Final("Sorry, this amount is not valid. Please choose another amount.")
            Case "BAL" : Return Final($"Your balance is less than the requested amount. Your balance is EGP {Money(Balance)} now.")
        End Select
        If wholesale Then
            TxNumber += 1
            Store("Mobinil", $"210:Transaction number {TxNumber} done: {Money(a)} L.E to {num} to recharge {Money(a)} L.E. Your new balance is {Money(Balance)}")
        Else
            Store("Mobinil", $"Recharging of EGP {Money(a)} To {num} done successfully. Your new balance is EGP {Money(Balance)}")
        End If
        Return Final($"Your request is being processed. {Money(a)} EGP to {num}. You will receive an SMS.")
    End Function

    Private Function Vodafone(f As List(Of String)) As String
        Const No = "لا يمكن اتمام طلبكم، "
        If f(0) = "666" AndAlso f.Count = 3 AndAlso f(1) = "6" Then
            If f(2) <> CarrierPin Then Return Final(No & "الرقم السري غير صحيح")
            Return Final($"رصيدك للشحن عالطائر هو {Money(Balance)} جنيه")
        End If
        Dim wholesale = f.Count = 5 AndAlso f(1) = "2"
        If f(0) <> "666" OrElse Not (f.Count = 4 OrElse wholesale) Then Return Final(No & "الكود غير صحيح")
        Dim num = f(f.Count - 3), a As Double
        Select Case Transfer(num, f(f.Count - 2), f(f.Count - 1), a)
            Case "PIN" : Return Final(No & "الرقم السري غير صحيح")
            Case "NUM" : Return Final(No & "رقم الموبايل غير صحيح")
            Case "AMT" : Return Final(No & "القيمة غير صحيحة")
            Case "BAL" : Return Final(No & $"رصيدك {Money(Balance)} جنيه لا يكفي")
        End Select
        Store("Vodafone", $"تم تحويل قيمة {Money(a)} جنيه الى رقم {num} رصيدك الآن {Money(Balance)} جنيه")
        If wholesale Then Return Final($"تم تحويل رصيد {Money(a)} جنيه الى رقم {num} بنجاح")
        Return Final($"طلبك قيد التنفيذ لشحن {Money(a)} جنيه للرقم {num}")
    End Function

    Private Function Etisalat(f As List(Of String)) As String
        If f(0) <> "344" OrElse f.Count < 2 Then Return Final("فشلت العملية، الكود غير صحيح")
        Select Case f(1)
            Case "1"                                           ' retail: PIN, 1 (balance), value, number, confirmation
                If f.Count < 3 Then Exit Select
                If f.Count = 3 Then Return Ask(f, "1-رصيد" & vbLf & "2-اقوى كارت للشحن")
                If f(3) <> "1" Then Return Final("فشلت العملية، الخدمة غير متاحة حاليا")
                If f.Count = 4 Then Return Ask(f, "ادخل القيمة  :")
                If f.Count = 5 Then Return Ask(f, "ادخل رقم المحمول  :")
                If f.Count = 6 Then Return Ask(f, $"سيتم تحويل {f(4)} جنيه الى {f(5)}، 1 للتأكيد او 2 للالغاء")
                If f(6) <> "1" Then Return Final("فشلت العملية، تم الالغاء")
                Return EtisalatTransfer(False, f(5), f(4), f(2))
            Case "4"                                           ' wholesale: number, value, password, confirmation
                If f.Count = 2 Then Return Ask(f, "ادخل رقم المحمول  :")
                If f.Count = 3 Then Return Ask(f, "ادخل القيمة المطلوبة")
                If f.Count = 4 Then Return Ask(f, "ادخل كلمة السر")
                If f.Count = 5 Then Return Ask(f, $"سيتم تحويل {f(3)} جنيه الى {f(2)}، 1 للتأكيد او 2 للالغاء")
                If f(5) <> "1" Then Return Final("Credit Transfer failed. Error: ERROR cancelled by the user.")
                Return EtisalatTransfer(True, f(2), f(3), f(4))
            Case "2"
                If f.Count = 3 AndAlso f(2) = CarrierPin Then Return Final($"رصيدك المتبقي {Money2(Balance)} جنيه")
                Return Final("لا يمكن اتمام الطلب، الرقم السري غير صحيح")
        End Select
        Return Final("فشلت العملية، الكود غير صحيح")
    End Function

    ' A wholesale failure must be the packed English form: frmCharge*'s wholesale dialogue counts any
    ' other unmatched final reply, Arabic «فشلت العملية» included, as a success ("Unkown Res").
    Private Function EtisalatTransfer(wholesale As Boolean, num As String, amount As String, pin As String) As String
        Dim a As Double
        Dim why = Transfer(num, amount, pin, a)
        If why = "" Then
            Dim verb = If(wholesale, "successfully transfered", "recharged")
            Store("Etisalat", $"You have {verb} {Money(a)} EGP to 2{num}. Your Balance {Money2(Balance)} EGP. Thank you")
            Return Final($"تمت العملية بنجاح، تم تحويل {Money(a)} جنيه الى {num}، رصيدك {Money2(Balance)} جنيه")
        End If
        If wholesale Then
            Dim en = New Dictionary(Of String, String) From {{"PIN", "wrong password."}, {"NUM", "invalid mobile number."},
                                                             {"AMT", "invalid amount."}, {"BAL", "Insufficient credit."}}
            Return Final("Credit Transfer failed. Error: ERROR " & en(why))
        End If
        Dim ar = New Dictionary(Of String, String) From {{"PIN", "الرقم السري غير صحيح"}, {"NUM", "رقم المحمول غير صحيح"},
                                                         {"AMT", "القيمة غير صحيحة"}, {"BAL", "رصيدك غير كاف"}}
        Return Final("فشلت العملية، " & ar(why))
    End Function

    ' Checks a transfer and, when it is allowed, takes the amount off the balance.
    ' Returns "" or the refusal: PIN, NUM (not 11 digits), AMT (not a positive number), BAL.
    Private Function Transfer(num As String, amount As String, pin As String, ByRef a As Double) As String
        If pin <> CarrierPin Then Return "PIN"
        If num.Length <> 11 OrElse Not num.All(Function(ch) ch >= "0"c AndAlso ch <= "9"c) Then Return "NUM"
        If Not Double.TryParse(amount.Replace(","c, "."c), NumberStyles.Float, Inv, a) OrElse a <= 0 Then Return "AMT"
        If a > Balance + 0.000001 Then Return "BAL"
        Balance = Math.Round(Balance - a, 2)
        Log($"transfer {Money(a)} to {num}, balance now {Money(Balance)}")
        Return ""
    End Function

    Private Function Ask(f As List(Of String), text As String) As String
        Session = f
        Return CusdLine(1, text)
    End Function

    Private Function Final(text As String) As String
        Return CusdLine(0, text)
    End Function

    ' "+CUSD: n,"hex",dcs" with a space after the colon: English packed (15), Arabic UCS-2 (72).
    Private Function CusdLine(status As Integer, text As String) As String
        Log($"USSD answer {status}: {text}")
        Dim arabic = text.Any(Function(ch) AscW(ch) > 127)
        Return vbCrLf & "+CUSD: " & status & ",""" & If(arabic, Ucs2(text) & """,72", Pack(text) & """,15") & vbCrLf
    End Function

    ' ---------------------------------------------------------------- encodings
    Private Function Money(x As Double) As String
        Return x.ToString("0.##", Inv)
    End Function

    Private Function Money2(x As Double) As String
        Return x.ToString("0.00", Inv)
    End Function

    Private Function IsHex(s As String) As Boolean
        Return s.Length > 0 AndAlso s.Length Mod 2 = 0 AndAlso s.All(Function(c) Uri.IsHexDigit(c))
    End Function

    Private Function Ucs2(s As String) As String
        Return String.Concat(s.Select(Function(c) AscW(c).ToString("X4")))
    End Function

    ' GSM 7-bit packing of the ASCII codes, as publicdic.Encode7Bit does ('@' is septet 0).
    Private Function Pack(s As String) As String
        Dim sb As New StringBuilder, acc As Integer = 0, bits As Integer = 0
        For Each ch In s
            Dim septet = If(ch = "@"c, 0, AscW(ch) And &H7F)
            acc = acc Or (septet << bits)
            bits += 7
            While bits >= 8
                sb.Append((acc And &HFF).ToString("X2"))
                acc >>= 8
                bits -= 8
            End While
        Next
        If bits > 0 Then sb.Append((acc And &HFF).ToString("X2"))
        Return sb.ToString()
    End Function

    Private Function Unpack(hex As String) As String
        Dim sb As New StringBuilder, acc As Integer = 0, bits As Integer = 0
        Dim count = hex.Length \ 2
        For i = 0 To count - 1
            acc = acc Or (Convert.ToInt32(hex.Substring(2 * i, 2), 16) << bits)
            bits += 8
            While bits >= 7
                sb.Append(ChrW(acc And &H7F))
                acc >>= 7
                bits -= 7
            End While
        Next
        ' When 8*bytes is a multiple of 7 the padding forms a last, empty septet.
        If count * 8 Mod 7 = 0 AndAlso sb.Length > 0 AndAlso sb(sb.Length - 1) = ChrW(0) Then sb.Length -= 1
        Return sb.ToString().Replace(ChrW(0), "@"c)
    End Function

End Module
