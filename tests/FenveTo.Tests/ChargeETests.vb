' The wholesale charge screen frmChargeE (menu btnChargeLarge) against the three modem stand-ins.
Public Class ChargeETests

    ' Opens the screen as a user does; it finds the modems by IMSI on COM4/3/2.
    Private Function OpenScreen() As FenveTo.frmChargeE
        ' Modems are started before logging in because the screen looks for them while it opens.
        ' Pump(1500) lets that start-up run before the form is returned.
        StartModems()
        LogIn()
        Forms.frmMain.btnChargeLarge.PerformClick()
        Pump(1500)
        Return Forms.frmChargeE
    End Function

    ' Types an order into the entry fields, previews and confirms it.
    Private Sub EnterOrder(ByVal f As FenveTo.frmChargeE, ByVal number As String, ByVal amount As String)
        ' Number and amount must be set before btnAddNumber, which reads them. btnOKPrev then
        ' queues the previewed order in okconfnums.
        f.txtNumber.Text = number
        f.txtEmony.Text = amount
        f.btnAddNumber.PerformClick()
        Pump(300)
        f.btnOKPrev.PerformClick()
        Pump(300)
    End Sub

    Public Sub OpenFindsModemsAndOrderShowsOnPreviewAndQueue()
        Dim f = OpenScreen()
        Check(f.lblM.Text = "COM4" AndAlso f.lblV.Text = "COM3" AndAlso f.lblE.Text = "COM2", "modems found by IMSI on their ports")
        Check(f.chkM.Checked AndAlso f.chkV.Checked AndAlso f.chkE.Checked AndAlso f.Timer1.Enabled, "carriers ticked, trial timer running")
        ' The preview is opened first so frmPreview is on screen to show the order after
        ' btnAddNumber.
        f.btnPreview.PerformClick()
        Pump(300)
        f.txtNumber.Text = "01012345678"
        f.txtEmony.Text = "600"
        f.btnAddNumber.PerformClick()
        Pump(300)
        ' Prefix 010 selects RBV. 600 is above the wholesale minimum of 500, so no question is
        ' asked.
        Check(f.RBV.Checked AndAlso f.Prev.Visible, "Vodafone picked by prefix, preview shown")
        Check(Forms.frmPreview.txtNumPrev.Text = "01012345678" AndAlso Forms.frmPreview.txtPrevMony.Text = "600" AndAlso Forms.frmPreview.txtType.Text = "جملة", "the customer's view shows the order")
        f.btnOKPrev.PerformClick()
        Pump(300)
        Check(Forms.frmPreview.txtNumPrev.Text = "شكرا لك", "the customer is thanked")
        Dim q = Query("SELECT * FROM okconfnums WHERE etel = '01012345678'")
        ' kcode 2 is Vodafone and etype 2 is wholesale, the codes every check in these tests uses.
        Check(q.Rows.Count = 1 AndAlso Val(q.Rows(0)("kcode")) = 2 AndAlso Val(q.Rows(0)("etype")) = 2 AndAlso Val(q.Rows(0)("emony")) = 600, "one wholesale Vodafone order queued")
        Check(f.ConfNums.RowCount = 1, "the order shows in the queue grid")
    End Sub

    ' An amount under the wholesale minimum (DefTypeMony 500) asks first; No keeps it out.
    Public Sub AmountBelowMinimumAnsweredNoIsNotPreviewed()
        Dim f = OpenScreen()
        ' The No is queued before the click so it answers the question that btnAddNumber raises
        ' about an amount of 100.
        Dialogs.Replies.Enqueue(DialogResult.No)
        f.txtNumber.Text = "01112345678"
        f.txtEmony.Text = "100"
        f.btnAddNumber.PerformClick()
        Pump(300)
        Check(SawMessage("اصغر من الحد المسموح") AndAlso Not f.Prev.Visible, "asked about the small amount, no preview")
    End Sub

    ' Mobinil, Vodafone and Etisalat (its wholesale dialogue) go through; one above the Vodafone balance is refused.
    Public Sub ChargingQueueWritesChargedoneAndFaultDone()
        Dim f = OpenScreen()
        ' Balances start at Vodafone 1000, Etisalat 800 and Mobinil 500. In queue order, Vodafone
        ' 600 leaves 400, so the later Vodafone 900 is refused. Etisalat 500 leaves 300, and
        ' Mobinil 500 uses its whole balance.
        EnterOrder(f, "01012345678", "600")
        EnterOrder(f, "01112345678", "500")
        EnterOrder(f, "01098765432", "900")
        EnterOrder(f, "01212345678", "500")
        f.btnOKCharge.PerformClick()
        Pump(500)
        Check(Query("SELECT * FROM chargedone WHERE etel = '01012345678' AND Kcode = '2'").Rows.Count = 1, "Vodafone order in chargedone")
        Check(Query("SELECT * FROM chargedone WHERE etel = '01112345678' AND Kcode = '3'").Rows.Count = 1, "Etisalat order in chargedone")
        Check(Query("SELECT * FROM chargedone WHERE etel = '01212345678' AND Kcode = '1'").Rows.Count = 1, "Mobinil order in chargedone")
        Check(Query("SELECT * FROM FaultDone WHERE etel = '01098765432'").Rows.Count = 1, "refused order in FaultDone")
        ' incomereps counts all four attempts, the refused one included, while okconfnums loses
        ' every row, charged or not.
        Check(Query("SELECT * FROM incomereps").Rows.Count = 4 AndAlso Query("SELECT * FROM okconfnums").Rows.Count = 0, "every attempt logged, queue empty")
        ' btnCkBalance and btnValueE refresh the Vodafone and Etisalat labels: 1000 − 600 = 400
        ' and 800 − 500 = 300.
        f.btnCkBalance.PerformClick()
        f.btnValueE.PerformClick()
        Check(Val(f.lblBalanceV.Text) = 400 AndAlso Val(f.lblBalanceE.Text) = 300, "stand-in balances lowered: " & f.lblBalanceV.Text & " / " & f.lblBalanceE.Text)
        ' The failed order, double-clicked in its grid, is put back in the queue, then deleted from it.
        DoubleClickRow(f.ErrorNums, "01098765432")
        ' btnRet01 acts on the row picked by the double-click. The order leaves FaultDone and
        ' rejoins okconfnums.
        f.btnRet01.PerformClick()
        Check(Query("SELECT * FROM okconfnums WHERE etel = '01098765432'").Rows.Count = 1 AndAlso Query("SELECT * FROM FaultDone").Rows.Count = 0, "retry puts the failed order back in the queue")
        DoubleClickRow(f.ConfNums, "01098765432")
        ' The retried order is the only one queued, so an empty okconfnums shows that
        ' btnDelConfAll removed the picked row.
        f.btnDelConfAll.PerformClick()
        Check(Query("SELECT * FROM okconfnums").Rows.Count = 0 AndAlso Query("SELECT * FROM wantednumsDel WHERE etel = '01098765432'").Rows.Count = 1, "deleting from the queue files it in wantednumsDel")
    End Sub

    ' Retail orders that the retail entry screen queues (etype 1) are charged here too, each by its carrier's retail dialogue.
    Public Sub RetailRowsInQueueAreCharged()
        ' Each triple is number, carrier kcode and kid. The same Mobinil number appears twice,
        ' with kids 1 and 2, and both must be charged.
        For Each order In {New Object() {"01212345678", 1, 1}, New Object() {"01012345678", 2, 1}, New Object() {"01112345678", 3, 1}, New Object() {"01212345678", 1, 2}}
            ' Rows are written before the screen opens so its queue loads them. etype 1 marks them
            ' retail, and emonyval is 11 against an emony of 10.
            Exec("INSERT INTO okconfnums (etel,etime,edate,ecode,ename,enum,emony,etype,kcode,emonyval,kid) VALUES (?,'10:00:00',?,'0','x','0',10,1,?,11,?)", order(0), Date.Today, order(1), order(2))
        Next
        Dim f = OpenScreen()
        f.btnOKCharge.PerformClick()
        Pump(500)
        Check(Query("SELECT * FROM chargedone WHERE etype = 1").Rows.Count = 4, "four retail orders in chargedone, two for one number: " & f.txtInfo.Text)
    End Sub

    ' SMS dropped into the inboxes are read into their tables; one there when the modems are cleared is gone, one after is read.
    Public Sub SmsReadIntoItsTableAndCleared()
        Dim f = OpenScreen()
        ' The first Etisalat and first Mobinil messages stop before a full number. The later
        ' messages of each carrier must be booked under their own numbers only.
        DropSms("E", "Etisalat", "You have successfully received 300.00 EGP from 2011")
        DropSms("M", "Mobinil", "8115:Transfer of product eTopUp: 300 done by 0121")
        DropSms("E", "Etisalat", "You have successfully received 500.00 EGP from 201112345670")
        DropSms("M", "Mobinil", "8115:Transfer of product eTopUp: 700 done by 01212345670. Your new balance of product(s) eTopUp: 17500")
        ' A 210 reply reports a sale: the number after "recharge" and the L.E amount, 5, are
        ' expected in incomesms.
        DropSms("M", "Mobinil", "210:Transaction number 1549380 done succesfully at 08/10/14 02:06:46. To recharge 01212345679 with n7. L.E 5. Your new balance is 17082. Orange Customer Care")
        ' Vodafone reports a sale, so it goes to incomesms with ecomp 2. The Etisalat and Mobinil
        ' receipts above go to ImpSms instead.
        DropSms("V", "Vodafone", "تم تحويل قيمة 50 جنيه الى رقم 01012345678 رصيدك الآن 950 جنيه")
        f.btnReadSMSs.PerformClick()
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01012345678' AND emony = 50 AND ecomp = 2").Rows.Count = 1, "the Vodafone sale SMS lands in incomesms")
        ' The stored number drops the leading 2 of the 12 digits in the SMS, leaving the 11-digit
        ' 011 number.
        Check(Query("SELECT * FROM ImpSms WHERE telnum = '01112345670' AND emony = 500").Rows.Count = 1, "the Etisalat purchase SMS lands in ImpSms")
        Check(Query("SELECT * FROM ImpSms WHERE telnum = '01212345670' AND emony = 700").Rows.Count = 1, "the Mobinil purchase SMS lands in ImpSms")
        Check(Query("SELECT * FROM ImpSms WHERE telnum IN ('01212345670', '01112345670')").Rows.Count = 2, "SMS cut short are not recorded under the number read before them")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01212345679' AND emony = 5").Rows.Count = 1, "the 210 reply laid out as its comment shows")
        ' Dropped before btnClearSms, so clearing must remove it from the Etisalat inbox unread.
        DropSms("E", "Etisalat", "You have successfully received 300.00 EGP from 201112345671")
        f.btnClearSms.PerformClick()
        DropSms("E", "Etisalat", "You have successfully received 200.00 EGP from 201112345672")
        DropSms("M", "Mobinil", "8115:Transfer of product eTopUp: 300 done by 01212345672. Your new balance of product(s) eTopUp: 17800")
        DropSms("V", "Vodafone", "تم تحويل قيمة 40 جنيه الى رقم 01012345672 رصيدك الآن 910 جنيه")
        f.btnReadSMSs.PerformClick()
        Check(Query("SELECT * FROM ImpSms WHERE telnum = '01112345671'").Rows.Count = 0, "the cleared SMS is not read")
        Check(Query("SELECT * FROM ImpSms WHERE telnum = '01112345672'").Rows.Count = 1, "the Etisalat SMS that came after the clear is read")
        Check(Query("SELECT * FROM ImpSms WHERE telnum = '01212345672'").Rows.Count = 1, "the Mobinil SMS that came after the clear is read")
        Check(Query("SELECT * FROM incomesms WHERE telnum = '01012345672'").Rows.Count = 1, "the Vodafone SMS that came after the clear is read")
    End Sub

    ' Call, test SMS and 3G go to the modems; the buttons to other screens open them.
    Public Sub UtilityButtonsReachModemsAndOpenScreens()
        Dim f = OpenScreen()
        ' Fills the first TextBox of the input box and closes it with OK, as a user typing a
        ' number would.
        Dim typeNumber As Action(Of Form) = Sub(box)
                                                 box.Controls.OfType(Of TextBox).First.Text = "01112345679"
                                                 box.DialogResult = DialogResult.OK
                                             End Sub
        ' The handler is set again before each button that opens an input box, so each one gets
        ' the number.
        Handlers("") = typeNumber
        f.btnSmsE.PerformClick()
        Pump(500)
        ' ReadExisting returns what has arrived on the form's Etisalat port. The test takes ^ORIG
        ' as the sign that the dial went out.
        Check(f.SPE.ReadExisting.Contains("^ORIG"), "Etisalat modem dials")
        Handlers("") = typeNumber
        f.btnSmsV.PerformClick()
        Pump(500)
        ' +CMGS: is the standard AT reply once an SMS has been sent.
        Check(f.SPV.ReadExisting.Contains("+CMGS:"), "Vodafone modem sends the test SMS")
        ' btn3GM is only clicked, with no check made for it.
        f.btn3GM.PerformClick()
        f.btnEXcharge2.PerformClick()
        f.btnRepSms.PerformClick()
        f.btnRepChargs.PerformClick()
        f.btnImpSms.PerformClick()
        Pump(500)
        Check(Forms.frmAddChargeIN.Visible AndAlso Forms.frmAnalyser.Visible AndAlso Forms.frmAnalyser2.Visible AndAlso Forms.frmImpSms.Visible, "the other screens are open")
    End Sub

    Public Sub PhoneBookEntrySavedIsFoundBySearchAndDeleted()
        Dim f = OpenScreen()
        ' btnNew clears the entry before name and number are typed. The check expects ecomp 1, the
        ' Mobinil code of an 012 number, and etype 2.
        f.btnNew.PerformClick()
        f.txtEname.Text = "Ahmed Shop"
        f.txtTelNum.Text = "01212345678"
        f.btnSave.PerformClick()
        Check(Query("SELECT * FROM phonebook WHERE telnum = '01212345678' AND etype = 2 AND ecomp = 1").Rows.Count = 1, "the customer's number is saved")
        ' Name and list are emptied so the search result proves that the lookup filled them.
        f.txtEname.Text = ""
        f.lstTelNums.Items.Clear()
        f.txtTelNum.Text = "01212345678"
        f.btnSearch.PerformClick()
        Check(f.txtEname.Text = "Ahmed Shop" AndAlso f.lstTelNums.Items.Contains("01212345678"), "search by number finds the customer")
        ' Selecting the item is expected to copy the number into the order entry and the name into
        ' lblClientName.
        f.lstTelNums.SelectedIndex = 0
        Check(f.txtNumber.Text = "01212345678" AndAlso f.lblClientName.Text = "Ahmed Shop", "picking the number fills the order entry")
        f.btnDel.PerformClick()
        Check(SawMessage("تم الحذف") AndAlso Query("SELECT * FROM phonebook WHERE telnum = '01212345678'").Rows.Count = 0, "the number is deleted")
    End Sub

End Class
