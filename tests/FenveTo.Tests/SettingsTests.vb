' Settings, users, profit rule and allowed amounts, each opened from frmMain's menu as a user would.
' frmSetup ends the program whenever it closes: the tests below the first use the frmSetup the menu
' opens by itself at the first start (no carrier passwords yet) and leave it open.
Public Class SettingsTests

    ' Logs in after the three carrier passwords are set, so the menu loads in full.
    Friend Shared Sub LogInWithPasswords()
        SetCarrierPasswords()
        LogIn()
    End Sub

    ' Runs the steps in the modal form when it shows (off the dialog timer, so the message boxes
    ' they raise are answered), then closes it.
    Private Sub WhenShown(ByVal name As String, ByVal steps As Action)
        ' Handlers is keyed by form name, so this replaces any earlier handler for that form.
        ' BeginInvoke queues the steps on the form's message loop so they run after the form is
        ' up, and Close then ends the modal call that opened it.
        Handlers(name) = Sub(f) f.BeginInvoke(New Action(Sub()
                                                              steps()
                                                              f.Close()
                                                          End Sub))
    End Sub

    ' Through the menu's "اعدادات" [bCK09]. Closing the settings ends the program, so the steps run in
    ' a child process of their own and the data file it leaves is read here.
    Public Sub SavedSettingsReadBack()
        ' The same method runs twice. The parent starts a child process and reads the results; the
        ' child, known by the --child argument, only drives the forms and returns without any
        ' checks.
        If Environment.GetCommandLineArgs.Contains("--child") Then
            LogInWithPasswords()
            ' The COM numbers are typed after btnAutoDetect, so the values saved by btnSaveCom are
            ' the typed 7, 8 and 9 rather than any detected ones.
            WhenShown("frmSetup", Sub()
                                      With Forms.frmSetup
                                          .txtPassM.Text = "1111"
                                          .btnSaveM.PerformClick()
                                          .txtPassV.Text = "2222"
                                          .btnSaveV.PerformClick()
                                          .txtPassE.Text = "3333"
                                          .btnSaveE.PerformClick()
                                          .RB1.Checked = True
                                          .btnSaveType.PerformClick()
                                          .txtMaxMony.Text = "300"
                                          .btnSaveMaxMony.PerformClick()
                                          .btnAutoDetect.PerformClick()
                                          .txtMcom.Text = "7"
                                          .txtVcom.Text = "8"
                                          .txtEcom.Text = "9"
                                          .btnSaveCom.PerformClick()
                                      End With
                                  End Sub)
            ' Closing frmSetup ends the program, so the handler's Close here also ends the child
            ' process.
            Forms.frmMain.btnMain06.PerformClick()
            Return
        End If
        ' Starts the current test host again with --debug, the test assembly path and this test's
        ' name. UseShellExecute False runs the executable directly.
        Dim child As Process = Process.Start(New ProcessStartInfo(Process.GetCurrentProcess.MainModule.FileName, "--debug """ & GetType(SettingsTests).Assembly.Location & """ --child SettingsTests.SavedSettingsReadBack") With {.UseShellExecute = False})
        ' Waits at most 180000 ms (three minutes). A child that hangs, for example on an
        ' unanswered dialog, is killed, and the check below then fails.
        Dim ended As Boolean = child.WaitForExit(180000)
        If Not ended Then child.Kill()
        Check(ended AndAlso child.ExitCode = 0, "the settings close and the program ends")
        ' Rows are ordered by eid, so row index n holds eid n+1 when the ids run from 1 without
        ' gaps. Rows 1 to 3 are the passwords, row 4 the charge type and row 5 the maximum amount.
        Dim e As DataTable = Query("SELECT epass FROM epasst ORDER BY eid")
        Check(e.Rows(1)(0) = Encode7Bit("1111") AndAlso e.Rows(2)(0) = Encode7Bit("2222") AndAlso e.Rows(3)(0) = Encode7Bit("3333"), "the carrier passwords in eid 2..4")
        ' RB1 is expected to be saved as "1", and the typed 300 must come back unchanged.
        Check(e.Rows(4)(0) = "1" AndAlso e.Rows(5)(0) = "300", "the charge type and the maximum amount")
        Dim c As DataRow = Query("SELECT * FROM todaysarch").Rows(0)
        Check(c("enum") = 2 AndAlso c("emobnet") = 7 AndAlso c("evodnet") = 8 AndAlso c("eetsnet") = 9, "the COM mode and numbers, typed after the auto-detect")
    End Sub

    Public Sub WrongModemCodeRefused()
        ' The eid 1 value is read before anything runs, so any write made by the refused save
        ' would show up as a difference.
        Dim before As String = Query("SELECT epass FROM epasst WHERE eid = 1").Rows(0)(0)
        ' No carrier passwords are set here, so frmSetup stays open after LogIn and is driven
        ' directly, with no WhenShown handler.
        LogIn()
        ' The value is seventeen characters long and ends in two letters, so the save must reject
        ' it.
        Forms.frmSetup.txtUsbCode.Text = "356789012345678ZZ"
        Forms.frmSetup.btnSaveUsb.PerformClick()
        Check(SawMessage("الشفرة خطء"), "the code is refused")
        Check(Query("SELECT epass FROM epasst WHERE eid = 1").Rows(0)(0) = before, "eid 1 unchanged")
    End Sub

    Public Sub NewPeriodDeletesBeforeTheDay()
        ' The cut-off is ten days back. Each table gets one row dated the day before it and one
        ' dated on it, so a strictly-before delete leaves exactly one row.
        Dim day As Date = Today.AddDays(-10)
        Dim tables() As String = {"FaultDone", "chargedone", "ImpSms", "incomereps", "incomesms", "todaysmoves", "wantednumsDel"}
        For Each t As String In tables
            ' The two parameters are bound in order: day minus one first, then day.
            Exec("insert into " & t & " (edate) values (?), (?)", day.AddDays(-1), day)
        Next
        ' This shift row is dated before the cut-off. Only one todayMM row may be left afterwards,
        ' so this one must be removed.
        Exec("insert into todayMM (temm, edate) values (0, ?)", day.AddDays(-1))
        LogIn()
        WhenShown("frmDelB4Date", Sub()
                                      Forms.frmDelB4Date.BDate.Value = day
                                      Forms.frmDelB4Date.btnEdate.PerformClick()
                                  End Sub)
        ' The handler sets the cut-off date on frmDelB4Date and confirms it, and closing that form
        ' returns control here.
        Forms.frmSetup.btnNewPeriod.PerformClick()
        Check(Query("SELECT * FROM DALog WHERE euser = 'admin' AND edate = #" & Today & "#").Rows.Count = 1, "one DALog row")
        For Each t As String In tables
            ' Each table must lose its day-before row and keep its on-the-day row, which makes the
            ' cut-off exclusive.
            Check(Query("SELECT * FROM " & t & " WHERE edate < #" & day & "#").Rows.Count = 0, "no row of " & t & " before the day")
            Check(Query("SELECT * FROM " & t & " WHERE edate = #" & day & "#").Rows.Count = 1, "the row of " & t & " of the day stays")
        Next
        Check(Query("SELECT * FROM todayMM").Rows.Count = 1, "only today's shift stays")
    End Sub

    Public Sub NewUserLogsInWithHisPermissions()
        LogInWithPasswords()
        ' Only CK03 and CK04 are granted. The checks below expect exactly btnMain02 and Button1 to
        ' show among the buttons tested.
        WhenShown("frmSetUPUsers", Sub()
                                       With Forms.frmSetUPUsers
                                           .txtName.Text = "clerk"
                                           .txtPass.Text = "5678"
                                           .CK03.Checked = True
                                           .CK04.Checked = True
                                           .btnAdd.PerformClick()
                                       End With
                                   End Sub)
        Forms.frmMain.btnUsers.PerformClick()
        ' The program is started again.
        Forms.frmMain = Nothing
        Forms.LoginForm1 = Nothing
        LogIn("clerk", "5678")
        ' The new name must appear in the list of a newly built login form, not just the old one.
        Check(Forms.LoginForm1.LstNames.Items.Contains("clerk"), "the login lists the new user")
        With Forms.frmMain
            Check(.Visible AndAlso .lblUser.Text = "clerk", "the new user is in")
            Check(.btnMain02.Visible AndAlso .Button1.Visible, "his order entry buttons show")
            ' The users, settings and btnMain01 buttons must stay hidden because their permissions
            ' were never granted.
            Check(Not .btnUsers.Visible AndAlso Not .btnMain06.Visible AndAlso Not .btnMain01.Visible, "the others do not")
        End With
    End Sub

    Public Sub ProfitRuleSaved()
        LogInWithPasswords()
        ' Holds the two stored fields as "limit/value", captured before the new values are typed.
        ' With nothing saved yet it is expected to read "0/0".
        Dim shown As String = ""
        WhenShown("frmBasicCalc", Sub()
                                      shown = Forms.frmBasicCalc.txtGainMonyLem.Text & "/" & Forms.frmBasicCalc.txtGainValue.Text
                                      Forms.frmBasicCalc.txtGainMonyLem.Text = "10"
                                      Forms.frmBasicCalc.txtGainValue.Text = "1.5"
                                      ' On this form the save button is also named btnSaveUsb.
                                      Forms.frmBasicCalc.btnSaveUsb.PerformClick()
                                  End Sub)
        Forms.frmMain.btnMonyRools.PerformClick()
        Check(shown = "0/0", "the stored rule is shown")
        ' The first currency_moves row holds the rule: f1 takes the 10 and f2 the 1.5.
        Dim r As DataRow = Query("SELECT * FROM currency_moves").Rows(0)
        Check(r("f1") = 10 AndAlso r("f2") = 1.5, "the rule is saved")
    End Sub

    Public Sub AllowedAmountAddedOnce()
        LogInWithPasswords()
        ' No handler is set for frmBasicValues, so it is driven directly once the click returns.
        Forms.frmMain.btnMain04.PerformClick()
        With Forms.frmBasicValues
            .RBV.Checked = True
            ' The same amount is added twice. The second add must create neither a new row nor a
            ' new list entry.
            For i As Integer = 1 To 2
                .txtEmony.Text = "25"
                .btnOKPrev.PerformClick()
            Next
            Check(Query("SELECT * FROM allowedMoney WHERE ecode = 2 AND emony = 25").Rows.Count = 1, "25 stored once for Vodafone")
            Check(.lstValues.Items.Count = 1, "and listed once")
            ' The single entry has to be selected, because btnDel acts on the selected amount.
            .lstValues.SelectedIndex = 0
            .btnDel.PerformClick()
            Check(Query("SELECT * FROM allowedMoney").Rows.Count = 0 AndAlso .lstValues.Items.Count = 0, "then deleted")
        End With
    End Sub

End Class
