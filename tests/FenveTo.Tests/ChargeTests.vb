' frmCharge, the mixed charge screen (menu button btnMain01), against the three modem stand-ins:
' Mobinil COM4 (PIN 1234, 500 EGP), Vodafone COM3 (5678, 1000), Etisalat COM2 (4321, 800).
Imports System.Reflection

Public Class ChargeTests

    ' A request as the entry screens leave it: carrier 1/2/3, etype 1 retail / 2 wholesale.
    Private Sub Queue(ByVal table As String, ByVal tel As String, ByVal amount As Double, ByVal carrier As Integer, ByVal etype As Integer, ByVal kid As Integer)
        ' Values follow the column list. kcode holds the carrier as text, so queries compare kcode
        ' = '3', and emonyval repeats the amount.
        Exec("insert into " & table & " (ecode,ename,etel,emony,etime,edate,kcode,enum,etype,emonyval,KID) values ('0','client',?,?,'10:00',?,?,'0',?,?,?)", tel, amount, Date.Today, carrier.ToString, etype, amount, kid)
    End Sub

    ''' <summary>
    ''' Callers queue their rows before calling this, so the screen's lists load them as it opens.
    ''' </summary>
    Private Function OpenScreen() As frmCharge
        StartModems()
        LogIn()
        Forms.frmMain.btnMain01.PerformClick()
        Pump(500)
        Return Forms.frmCharge
    End Function

    ' Clicks the row of a grid that shows this number, as the user does.
    Private Sub ClickRow(ByVal grid As DataGridView, ByVal tel As String)
        ' First picks the first row whose column 0 equals the number and throws if no row does.
        Dim row As Integer = Enumerable.Range(0, grid.RowCount).First(Function(i) CStr(grid(0, i).Value) = tel)
        ' DataGridView offers no public way to click a cell from code, so the protected
        ' OnCellContentClick is invoked by reflection. This raises CellContentClick for column 0
        ' of that row.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(0, row)})
    End Sub

    Private Function Count(ByVal table As String, ByVal tel As String) As Integer
        Return Query("select * from " & table & " where etel = '" & tel & "'").Rows.Count
    End Function

    Public Sub OpenFindsModemsByImsiAndFillsLists()
        ' One pending and one confirmed request, so each list should hold one row.
        Queue("wantednums", "01001111111", 10, 1, 1, 201)
        Queue("okconfnums", "01201111112", 20, 2, 2, 202)
        Dim f = OpenScreen()
        Check(f.Visible AndAlso f.lblM.Text = "COM4" AndAlso f.lblV.Text = "COM3" AndAlso f.lblE.Text = "COM2", "each modem found by its IMSI on its port")
        Check(f.PM.Value = 20 AndAlso f.PV.Value = 20 AndAlso f.PE.Value = 20 AndAlso f.chkM.Checked AndAlso f.chkV.Checked AndAlso f.chkE.Checked, "signal bars and carriers ticked")
        Check(f.SPM.IsOpen AndAlso f.SPV.IsOpen AndAlso f.SPE.IsOpen, "the three ports kept open")
        Check(f.WantedNums.RowCount = 1 AndAlso f.ConfNums.RowCount = 1, "pending and confirmed lists filled")
        Check(f.Timer1.Enabled AndAlso CurrTimeVV = 0, "trial timer running, with no IMEI check in the trial")
    End Sub

    ' Without any modem the screen says so and the program ends: run in a process of its own.
    Public Sub NoModemShowsMessageAndEnds()
        ' The child run starts no modems, so opening the screen reaches the no-modem message and
        ' End.
        If Environment.GetCommandLineArgs.Contains("--child") Then
            ' End stops the process without returning here, so the messages seen are printed from
            ' ProcessExit, which still runs as the process ends.
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine("seen: " & String.Join(" | ", Dialogs.Seen))
            LogIn()
            Forms.frmMain.btnMain01.PerformClick()
            Return
        End If
        ' The test reruns itself as a child process so that End stops only the child.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", "--debug FenveTo.Tests.exe --child ChargeTests.NoModemShowsMessageAndEnds") With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Dir})
        ' Output is read to the end before WaitForExit so a full pipe cannot block the child.
        Dim output As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        ' No PASS in the output shows that the child never returned to the runner after the click.
        Check(p.ExitCode = 0 AndAlso Not output.Contains("PASS") AndAlso output.Contains("لا يوجد اى مودم متصل بالجهاز"), "the no-modem message, then End: " & output)
    End Sub

    Public Sub PendingAndConfirmedLists()
        Queue("wantednums", "01001111111", 10, 1, 1, 201)
        Queue("wantednums", "01201111112", 20, 2, 2, 202)
        Queue("wantednums", "01101111113", 30, 3, 1, 203)
        Queue("okconfnums", "01001111114", 40, 1, 2, 204)
        Dim f = OpenScreen()
        ClickRow(f.WantedNums, "01001111111")
        ' RB1 is set before btnConfNum, so the request queued as retail is confirmed as wholesale,
        ' etype 2.
        f.RB1.Checked = True
        f.btnConfNum.PerformClick()
        Check(Count("wantednums", "01001111111") = 0 AndAlso Query("select * from okconfnums where etel = '01001111111' and etype = 2").Rows.Count = 1, "the picked request confirmed as wholesale")
        ClickRow(f.WantedNums, "01201111112")
        f.btnDel.PerformClick()
        Check(Count("wantednums", "01201111112") = 0 AndAlso Count("wantednumsDel", "01201111112") = 1, "a pending request deleted into the archive")
        ' ConfNums now holds the row queued at the start, the one confirmed above and this one: 3.
        f.btnConfirmAll.PerformClick()
        Check(Count("wantednums", "01101111113") = 0 AndAlso Count("okconfnums", "01101111113") = 1 AndAlso f.ConfNums.RowCount = 3, "confirm all")
        DoubleClickRow(f.ConfNums, "01001111114")
        ' btnDelConf returns the double-clicked row to wantednums, whereas btnDelConfAll below
        ' archives its row.
        f.btnDelConf.PerformClick()
        Check(Count("okconfnums", "01001111114") = 0 AndAlso Count("wantednums", "01001111114") = 1, "un-confirmed back to pending")
        DoubleClickRow(f.ConfNums, "01101111113")
        f.btnDelConfAll.PerformClick()
        Check(Count("okconfnums", "01101111113") = 0 AndAlso Count("wantednumsDel", "01101111113") = 1, "a confirmed request archived")
        ' Only the row returned by btnDelConf is pending now, so it is the one archived.
        f.btnDellWanted.PerformClick()
        Check(Query("select * from wantednums").Rows.Count = 0 AndAlso Count("wantednumsDel", "01001111114") = 1, "all pending archived")
        f.btnReadNums.PerformClick()
        ' What is left is no pending rows and only the row confirmed with RB1.
        Check(f.WantedNums.RowCount = 0 AndAlso f.ConfNums.RowCount = 1, "lists refreshed")
    End Sub

    ' Retail and wholesale through each carrier, and one above the Vodafone balance.
    Public Sub ChargeListThroughEachCarrier()
        ' Balances start at Mobinil 500, Vodafone 1000 and Etisalat 800. The 2000 Vodafone row is
        ' above its balance, and the first number is queued twice, under kids 101 and 108.
        Queue("okconfnums", "01001111111", 10, 1, 1, 101)
        Queue("okconfnums", "01001111112", 20, 1, 2, 102)
        Queue("okconfnums", "01201111113", 30, 2, 1, 103)
        Queue("okconfnums", "01201111114", 40, 2, 2, 104)
        Queue("okconfnums", "01101111115", 50, 3, 1, 105)
        Queue("okconfnums", "01101111116", 60, 3, 2, 106)
        Queue("okconfnums", "01201111117", 2000, 2, 1, 107)
        Queue("okconfnums", "01001111111", 10, 1, 1, 108)
        Dim f = OpenScreen()
        f.btnOKCharge.PerformClick()
        ' Seven of the eight rows are charged, and the refused one still leaves okconfnums for
        ' FaultDone.
        Check(Query("select * from chargedone").Rows.Count = 7 AndAlso Query("select * from okconfnums").Rows.Count = 0, "seven rows charged, two for one number, none left confirmed")
        Check(Query("select * from chargedone where etype = 2 and kcode = '3' and KID = 106").Rows.Count = 1, "Etisalat wholesale booked")
        Dim fault As DataTable = Query("select * from FaultDone where etel = '01201111117'")
        ' rsms keeps the network's reply text, which the check searches.
        Check(fault.Rows.Count = 1 AndAlso CStr(fault.Rows(0)("rsms")).Contains("لا يكفي") AndAlso f.ErrorNums.RowCount = 1, "over the balance: FaultDone with the reply")
        Check(Query("select * from incomereps").Rows.Count = 8, "one incomereps row per attempt")
        f.btnCkBalance.PerformClick()
        f.btnValueE.PerformClick()
        f.btnReadSMSs.PerformClick()
        ' Mobinil 500 − (10 + 20 + 10) = 460, Vodafone 1000 − (30 + 40) = 930 and Etisalat 800 −
        ' (50 + 60) = 690. The labels are compared as exact text.
        Check(f.lblBalanceV.Text = "930" AndAlso f.lblBalanceE.Text = "690" AndAlso f.lblBalanceM.Text = "460", "lower balances: " & f.lblBalanceM.Text & "/" & f.lblBalanceV.Text & "/" & f.lblBalanceE.Text)
    End Sub

    ' A wrong Mobinil PIN: the network's refusal is kept in FaultDone and the run stops.
    Public Sub WrongPinEndsInFaultDone()
        Queue("okconfnums", "01001111111", 10, 1, 1, 101)
        Queue("okconfnums", "01001111112", 20, 1, 1, 102)
        StartModems()
        ' The PIN row is changed after StartModems and before the screen opens, stored through
        ' Encode7Bit, so the charge run below meets the changed value.
        Exec("update epasst set epass = ? where eid = 2", Encode7Bit("9999"))
        LogIn()
        Forms.frmMain.btnMain01.PerformClick()
        Forms.frmCharge.btnOKCharge.PerformClick()
        Dim fault As DataTable = Query("select * from FaultDone")
        ' Only the first row reaches the network. The run stops on its refusal, so the second row
        ' stays in okconfnums.
        Check(fault.Rows.Count = 1 AndAlso CStr(fault.Rows(0)("rsms")).Contains("PIN is not correct") AndAlso Count("okconfnums", "01001111112") = 1, "FaultDone with the reply, the next row left queued")
    End Sub

    Public Sub FailedListRetryAndArchive()
        ' Both amounts exceed Vodafone's 1000, so both charges fail.
        Queue("okconfnums", "01201111117", 2000, 2, 1, 107)
        Queue("okconfnums", "01201111118", 3000, 2, 2, 108)
        Dim f = OpenScreen()
        f.btnOKCharge.PerformClick()
        Check(Query("select * from FaultDone").Rows.Count = 2 AndAlso f.ErrorNums.RowCount = 2, "two failures listed")
        DoubleClickRow(f.ErrorNums, "01201111117")
        ' The retried row keeps its KID, 107, when it returns to okconfnums.
        f.btnRet01.PerformClick()
        Check(Count("FaultDone", "01201111117") = 0 AndAlso Query("select * from okconfnums where KID = 107").Rows.Count = 1, "retried failure back in okconfnums")
        DoubleClickRow(f.ErrorNums, "01201111118")
        f.btnDelAll.PerformClick()
        Check(Count("FaultDone", "01201111118") = 0 AndAlso Count("wantednumsDel", "01201111118") = 1 AndAlso f.ErrorNums.RowCount = 0, "failure archived")
    End Sub

    Public Sub ReadSmsFromEachModem()
        Dim f = OpenScreen()
        ' The Mobinil sender is a plain number, yet the sale is expected under ecomp 1. This first
        ' message stops before a full number.
        DropSms("M", "+201001234567", "Recharging of EGP 5 To 0100")
        DropSms("M", "+201001234567", "Recharging of EGP 25 To 01009876543 done successfully. Your new balance is EGP 475")
        DropSms("V", "Vodafone", "تم تحويل قيمة 35 جنيه الى رقم 01009876544 رصيدك الآن 965 جنيه")
        ' An Etisalat "received" message is a purchase and goes to ImpSms, with the leading 2 of
        ' the number dropped.
        DropSms("E", "Etisalat", "You have successfully received 100 EGP from 201009876545. Your Balance 900.00 EGP")
        f.btnReadSMSs.PerformClick()
        Check(Query("select * from incomesms where telnum = '01009876543' and emony = 25 and ecomp = 1").Rows.Count = 1, "Mobinil sale in incomesms")
        Check(Query("select * from incomesms where telnum = '01009876543'").Rows.Count = 1, "an SMS cut short is not recorded under the number read before it")
        Check(Query("select * from incomesms where telnum = '01009876544' and emony = 35 and ecomp = 2").Rows.Count = 1, "Vodafone sale in incomesms")
        Check(Query("select * from ImpSms where telnum = '01009876545' and emony = 100 and ecomp = 3").Rows.Count = 1, "Etisalat purchase in ImpSms")
        ' Balances come from the last full SMS of each carrier: 475 and 965.
        Check(f.lblBalanceM.Text = "475" AndAlso f.lblBalanceV.Text = "965", "balances from the SMS: " & f.lblBalanceM.Text & "/" & f.lblBalanceV.Text)
        ' Dropped before btnClearSms, so the check below expects it never to be read.
        DropSms("V", "Vodafone", "تم تحويل قيمة 45 جنيه الى رقم 01009876546 رصيدك الآن 920 جنيه")
        f.btnClearSms.PerformClick()
        DropSms("M", "+201001234567", "Recharging of EGP 5 To 01009876547 done successfully. Your new balance is EGP 470")
        DropSms("V", "Vodafone", "تم تحويل قيمة 15 جنيه الى رقم 01009876548 رصيدك الآن 905 جنيه")
        DropSms("E", "Etisalat", "You have successfully received 50 EGP from 201009876549. Your Balance 950.00 EGP")
        f.btnReadSMSs.PerformClick()
        Check(Query("select * from incomesms where telnum = '01009876546'").Rows.Count = 0, "cleared SMS are not read")
        Check(Query("select * from incomesms where telnum = '01009876547'").Rows.Count = 1, "the Mobinil SMS that came after the clear is read")
        Check(Query("select * from incomesms where telnum = '01009876548'").Rows.Count = 1, "the Vodafone SMS that came after the clear is read")
        Check(Query("select * from ImpSms where telnum = '01009876549'").Rows.Count = 1, "the Etisalat SMS that came after the clear is read")
    End Sub

    Public Sub BalanceQueriesAnd3GAndOtherScreens()
        Dim f = OpenScreen()
        f.btnCkBalance.PerformClick()
        f.btnValueE.PerformClick()
        ' Nothing has been charged, so the USSD replies give the starting 1000 and 800.
        Check(f.lblBalanceV.Text = "1000" AndAlso f.lblBalanceE.Text = "800", "balances by USSD: " & f.lblBalanceV.Text & "/" & f.lblBalanceE.Text)
        ' The 3G buttons are only clicked; the checks cover the four screens opened after them.
        f.btn3GM.PerformClick()
        f.btn3GV.PerformClick()
        f.btn3GE.PerformClick()
        f.btnEXcharge.PerformClick()
        f.btnEXcharge2.PerformClick()
        f.btnRepSms.PerformClick()
        f.btnRepChargs.PerformClick()
        Pump(500)
        Check(Forms.frmAddChargeIN.Visible AndAlso Forms.frmAddchargeInTotal.Visible AndAlso Forms.frmAnalyser.Visible AndAlso Forms.frmAnalyser2.Visible, "the four other screens open")
    End Sub

End Class
