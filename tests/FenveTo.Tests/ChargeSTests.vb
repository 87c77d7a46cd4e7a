' The retail charge screen frmChargeS, opened from the menu (btnChargeSmall) with the three modem
' stand-ins behind COM4 (Mobinil), COM3 (Vodafone) and COM2 (Etisalat).
Public Class ChargeSTests

    ' Logs in and opens the screen as a user does; the allowed amounts are given first.
    Private Function Open(ByVal ParamArray allowed() As Integer) As FenveTo.frmChargeS
        StartModems()
        ' allowed is read in (ecode, emony) pairs, so Open(1, 10, 2, 25) allows 10 on carrier 1
        ' and 25 on carrier 2. An odd count fails on allowed(i + 1), and no arguments add no rows.
        For i As Integer = 0 To allowed.Length - 1 Step 2
            Exec("insert into allowedMoney (ecode, emony) values (?, ?)", allowed(i), allowed(i + 1))
        Next
        LogIn()
        Forms.frmMain.btnChargeSmall.PerformClick()
        Pump(1000)
        Return Forms.frmChargeS
    End Function

    ' Enters and confirms one retail order, with the customer's view open.
    Private Sub Order(ByVal f As FenveTo.frmChargeS, ByVal number As String, ByVal amount As String)
        ' btnAddNumber previews and btnOKPrev queues. The amount must be one that Open allowed for
        ' the carrier, or no preview appears.
        f.txtNumber.Text = number
        f.txtEmony.Text = amount
        f.btnAddNumber.PerformClick()
        Pump(200)
        f.btnOKPrev.PerformClick()
        Pump(200)
    End Sub

    ' Types a number into the next InputBox (an unnamed form under Mono) and presses OK.
    Private Sub Answer(ByVal text As String)
        ' The handler is only registered here and runs when the next input box opens, so Answer
        ' must come before the click that opens it.
        Handlers("") = Sub(d)
                           d.Controls.OfType(Of TextBox).First.Text = text
                           d.DialogResult = DialogResult.OK
                       End Sub
    End Sub

    Public Sub OpensWithModemsByImsiAndTrialTimer()
        Dim f = Open()
        Check(f.lblM.Text = "COM4" AndAlso f.lblV.Text = "COM3" AndAlso f.lblE.Text = "COM2", "each modem in its carrier's slot by IMSI")
        Check(f.SPM.IsOpen AndAlso f.SPV.IsOpen AndAlso f.SPE.IsOpen, "the three ports open")
        Check(f.Timer1.Enabled, "the trial timer runs")
        Check(Not Forms.frmMain.Visible, "the menu hides behind the screen")
    End Sub

    Public Sub OrderShowsOnPreviewAndLandsInQueue()
        ' Only 25 on carrier 2 is allowed, the amount the Vodafone order below uses.
        Dim f = Open(2, 25)
        f.btnPreview.PerformClick()
        Pump(200)
        f.txtNumber.Text = "01012345678"
        ' RBV is checked as soon as the number is typed, before btnAddNumber is pressed.
        Check(f.RBV.Checked, "prefix 010 picks Vodafone")
        f.txtEmony.Text = "25"
        f.btnAddNumber.PerformClick()
        Pump(200)
        Check(Forms.frmPreview.txtNumPrev.Text = "01012345678" AndAlso Forms.frmPreview.txtPrevMony.Text = "25", "the customer sees the order")
        f.btnOKPrev.PerformClick()
        Pump(200)
        Check(Forms.frmPreview.txtNumPrev.Text = "شكرا لك", "the customer is thanked")
        Check(Query("SELECT * FROM okconfnums WHERE etel = '01012345678' AND emony = 25 AND kcode = '2'").Rows.Count = 1, "the order is queued")
        Check(f.ConfNums.RowCount = 1, "the queue grid shows it")
    End Sub

    Public Sub AmountNotAllowedIsRefused()
        ' Carrier 1 allows only 10, so 7 is refused and the preview stays hidden.
        Dim f = Open(1, 10)
        f.txtNumber.Text = "01212345678"
        f.txtEmony.Text = "7"
        f.btnAddNumber.PerformClick()
        Pump(200)
        Check(SawMessage("قيمة شحن غير مسموحة"), "the amount is refused")
        Check(Not f.Prev.Visible, "no preview")
    End Sub

    Public Sub ChargeQueueBooksDoneAndFault()
        ' This allows 10 and 600 on carrier 1, 25 on 2 and 15 on 3. Every order passes the amount
        ' check, and only the charge itself can fail.
        Dim f = Open(1, 10, 1, 600, 2, 25, 3, 15)
        Order(f, "01212345678", "10")
        Order(f, "01012345678", "25")
        Order(f, "01112345678", "15")
        ' Mobinil starts at 500 and the 10 above leaves 490, so 600 is refused by the network and
        ' goes to FaultDone.
        Order(f, "01211111111", "600")
        f.btnOKCharge.PerformClick()
        Pump(500)
        Check(Query("SELECT * FROM chargedone WHERE etel IN ('01212345678', '01012345678', '01112345678')").Rows.Count = 3, "three chargedone rows")
        Check(Query("SELECT * FROM FaultDone WHERE etel = '01211111111'").Rows.Count = 1, "the refused one in FaultDone")
        Check(Query("SELECT * FROM incomereps").Rows.Count = 4, "four incomereps rows")
        Check(Query("SELECT * FROM okconfnums").Rows.Count = 0 AndAlso f.ErrorNums.RowCount = 1, "queue emptied, failure listed")
        f.btnCkBalance.PerformClick()
        f.btnValueE.PerformClick()
        ' Vodafone 1000 − 25 = 975 and Etisalat 800 − 15 = 785.
        Check(Val(f.lblBalanceV.Text) = 975 AndAlso Val(f.lblBalanceE.Text) = 785, "the stand-ins' balances are lower")
    End Sub

    ' Wholesale rows (etype 2, entered on frmAddchargeInTotal) go through the same queue.
    Public Sub WholesaleRowsChargedFromQueue()
        Dim f = Open()
        ' Each row is number, emony, kcode and kid. emony doubles as emonyval, and the Mobinil
        ' number is queued twice, under kids 1 and 2.
        For Each row In {New Object() {"01212345678", 50, "1", 1}, New Object() {"01012345678", 60, "2", 1}, New Object() {"01112345678", 70, "3", 1}, New Object() {"01212345678", 50, "1", 2}}
            Exec("insert into okconfnums (etel, etime, edate, ecode, ename, enum, emony, etype, kcode, emonyval, kid) values (?, '10:00:00', ?, '0', 'shop', '0', ?, 2, ?, ?, ?)", row(0), Date.Today, row(1), row(2), row(1), row(3))
        Next
        ' The rows were inserted after the screen opened, so btnReadNums reloads the queue before
        ' charging.
        f.btnReadNums.PerformClick()
        f.btnOKCharge.PerformClick()
        Check(Query("SELECT * FROM chargedone WHERE etype = 2").Rows.Count = 4 AndAlso Query("SELECT * FROM FaultDone").Rows.Count = 0, "four wholesale rows charged, two for one number")
        ' 1000 − 60 = 940 and 800 − 70 = 730. No balance button is pressed, so the labels must
        ' follow the charges themselves.
        Check(Val(f.lblBalanceV.Text) = 940 AndAlso Val(f.lblBalanceE.Text) = 730, "the balances shown drop by the amounts")
    End Sub

    Public Sub QueueRowDeletedAndFailureRetried()
        Dim f = Open(1, 10)
        Order(f, "01212345678", "10")
        ' The double-click picks the row that btnDelConfAll acts on.
        DoubleClickRow(f.ConfNums, "01212345678")
        f.btnDelConfAll.PerformClick()
        Check(Query("SELECT * FROM okconfnums").Rows.Count = 0 AndAlso Query("SELECT * FROM wantednumsDel WHERE etel = '01212345678'").Rows.Count = 1, "the queued row moves to wantednumsDel")
        For Each kid As Integer In {77, 78}    ' as chargethisRow books them: no emonyval
            ' Mod binds before &, so kid 77 gives the number ending in 7 and kid 78 the one ending
            ' in 8, as matched below.
            Exec("insert into FaultDone (ecode, ename, etel, emony, etime, edate, kcode, enum, etype, kid) values ('0', '', ?, 5, '10:00:00', ?, '1', '0', 1, ?)", "0121111111" & kid Mod 10, Date.Today, kid)
        Next
        ' FaultDone rows written directly show only after btnReadNums reloads the list.
        f.btnReadNums.PerformClick()
        Check(f.ErrorNums.RowCount = 2, "today's failures listed")
        DoubleClickRow(f.ErrorNums, "01211111117")
        ' btnRet01 requeues the picked failure under its kid, 77, and btnDelAll below moves the
        ' other to wantednumsDel.
        f.btnRet01.PerformClick()
        DoubleClickRow(f.ErrorNums, "01211111118")
        f.btnDelAll.PerformClick()
        Check(Query("SELECT * FROM FaultDone").Rows.Count = 0 AndAlso f.ErrorNums.RowCount = 0, "the failures leave the list")
        Check(Query("SELECT * FROM okconfnums WHERE etel = '01211111117' AND kid = 77").Rows.Count = 1, "the retried one is queued again")
        Check(Query("SELECT * FROM wantednumsDel WHERE etel = '01211111118'").Rows.Count = 1, "the discarded one is archived")
    End Sub

    Public Sub SmsReadIntoItsTablesAndCleared()
        Dim f = Open()
        ' The first Mobinil and second Vodafone messages stop in the middle of the number. The
        ' checks expect neither to be booked or used for a balance.
        DropSms("M", "Mobinil", "Recharging of EGP 5 To 0121")
        DropSms("M", "Mobinil", "Recharging of EGP 10 To 01212345678 done successfully. Your new balance is EGP 490")
        DropSms("V", "Vodafone", "تم تحويل قيمة 25 جنيه الى رقم 01012345678 رصيدك الآن 975 جنيه")
        DropSms("V", "Vodafone", "تم تحويل قيمة 35 جنيه الى رقم 0101")
        ' An Etisalat "recharged" message is a sale and goes to incomesms, with the leading 2 of
        ' its number dropped.
        DropSms("E", "Etisalat", "You have recharged 15 EGP to 201112345678. Your Balance 785.00 EGP. Thank you")
        f.btnReadSMSs.PerformClick()
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01212345678' AND emony = 10 AND ecomp = 1").Rows.Count = 1, "the Mobinil SMS in incomesms")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01012345678' AND emony = 25 AND ecomp = 2").Rows.Count = 1, "the Vodafone SMS in incomesms")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01112345678' AND emony = 15 AND ecomp = 3").Rows.Count = 1, "the Etisalat SMS in incomesms")
        Check(Val(f.lblBalanceM.Text) = 490, "the Mobinil balance from its SMS")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01212345678'").Rows.Count = 1 AndAlso Query("SELECT * FROM incomesms WHERE ecomp = 2").Rows.Count = 1, "SMS cut short are not recorded")
        ' 975 comes from the full Vodafone SMS read before the cut one, which must not overwrite
        ' it.
        Check(Val(f.lblBalanceV.Text) = 975, "the Vodafone balance is not taken from an SMS cut short: " & f.lblBalanceV.Text)
        ' Dropped before btnClearSms, so it must not be read afterwards.
        DropSms("M", "Mobinil", "Recharging of EGP 5 To 01299999999 done successfully. Your new balance is EGP 485")
        f.btnClearSms.PerformClick()
        DropSms("M", "Mobinil", "Recharging of EGP 5 To 01211111112 done successfully. Your new balance is EGP 480")
        DropSms("V", "Vodafone", "تم تحويل قيمة 20 جنيه الى رقم 01011111112 رصيدك الآن 955 جنيه")
        DropSms("E", "Etisalat", "You have recharged 15 EGP to 201111111112. Your Balance 770.00 EGP. Thank you")
        f.btnReadSMSs.PerformClick()
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01299999999'").Rows.Count = 0, "nothing left to read after clearing")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01211111112'").Rows.Count = 1, "the Mobinil SMS that came after the clear is read")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01011111112'").Rows.Count = 1, "the Vodafone SMS that came after the clear is read")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01111111112'").Rows.Count = 1, "the Etisalat SMS that came after the clear is read")
    End Sub

    Public Sub EtisalatBalanceAndPhoneBook()
        Dim f = Open()
        f.btnValueE.PerformClick()
        ' 800 is Etisalat's untouched starting balance.
        Check(Val(f.lblBalanceE.Text) = 800, "the Etisalat balance by USSD")
        f.btnNew.PerformClick()
        f.txtEname.Text = "Ahmed Ali"
        f.txtTelNum.Text = "01212345678"
        f.btnSave.PerformClick()
        Check(Query("SELECT * FROM phonebook WHERE telnum = '01212345678' AND ename = 'Ahmed Ali' AND ecomp = 1").Rows.Count = 1, "the entry is saved")
        ' Code and name are cleared so the search result proves that the lookup filled them.
        f.txtEcode.Text = ""
        f.txtEname.Text = ""
        f.txtTelNum.Text = "01212345678"
        f.btnSearch.PerformClick()
        Check(f.txtEname.Text = "Ahmed Ali" AndAlso f.lstTelNums.Items.Contains("01212345678"), "the search finds it")
        f.txtNumber.Text = "01212345678"
        f.lblClientName.Text = ""
        ' Moving focus from txtNumber to txtEmony is expected to look up the name. The label is
        ' cleared first so the check sees a fresh lookup.
        f.txtNumber.Focus()
        f.txtEmony.Focus()
        Check(f.lblClientName.Text = "Ahmed Ali", "the order shows the client's name")
    End Sub

    Public Sub ModemButtonsAndOtherScreens()
        Dim f = Open()
        ' btn3GM is expected to send the AT^SYSCFG line that the Mobinil log shows.
        f.btn3GM.PerformClick()
        ' The Mobinil number is expected as a voice dial, ATD with a trailing semicolon, and the
        ' Vodafone one as a sent SMS.
        Answer("01212345678")
        f.btnSmsM.PerformClick()
        Answer("01012345678")
        f.btnSmsV.PerformClick()
        Pump(300)
        ' Each modem's log is read whole from Dir after Pump, so its lines must be written by
        ' then.
        Dim m As String = File.ReadAllText(Path.Combine(Dir, "modem-COM4.log"))
        Check(m.Contains("<- AT^SYSCFG=14,0,3FFFFFFF,1,2") AndAlso m.Contains("<- ATD01212345678;"), "3G setting and call reach the Mobinil modem")
        Check(File.ReadAllText(Path.Combine(Dir, "modem-COM3.log")).Contains("SMS sent to 01012345678"), "the test SMS leaves the Vodafone modem")
        f.btnImpSms.PerformClick()
        f.btnRepSms.PerformClick()
        f.btnRepChargs.PerformClick()
        f.btnEXcharge2.PerformClick()
        Pump(300)
        Check(Forms.frmImpSms.Visible AndAlso Forms.frmAnalyser.Visible AndAlso Forms.frmAnalyser2.Visible AndAlso Forms.frmAddchargeInTotal.Visible, "the other screens open")
    End Sub

End Class
