' The log-in and first start, through LoginForm1 and frmMain as the program joins them.
Public Class LoginTests

    ''' <summary>
    ''' Uses LogIn's defaults, admin and 1234, on the fresh copy of the shipped data file that the
    ''' runner makes before each test.
    ''' </summary>
    Public Sub RightPasswordOpensMenuAndWritesEntryLog()
        LogIn()
        Check(Forms.frmMain.Visible, "the menu is shown")
        Check(Forms.frmMain.btnUsers.Visible AndAlso Forms.frmMain.btnMain06.Visible, "the user's buttons are shown")
        ' Expects exactly one row for admin dated today, matched through the #…# literal built
        ' from Date.Today: one successful log-in writes one entry.
        Check(Query("SELECT * FROM EntryLog WHERE euser = 'admin' AND edate = #" & Date.Today & "#").Rows.Count = 1, "one EntryLog row of today")
    End Sub

    Public Sub WrongOrEmptyPasswordIsRefused()
        LogIn(password:="4321")
        Check(SawMessage("كلمة المرور خاطئة"), "a wrong password is refused")
        LogIn(password:="")
        Check(SawMessage("كلمة المرور خطأ"), "an empty password is refused")
        ' Both refusals go through the same default LoginForm1 and show only as message box text,
        ' which the dialog watcher records and answers.
        Check(Not Forms.frmMain.Visible, "the menu stays closed")
        Check(Query("SELECT * FROM EntryLog").Rows.Count = 0, "no EntryLog row")
    End Sub

    Public Sub FirstStartAsksCarrierPasswordsAndCountsLaunch()
        LogIn()
        Check(SawMessage("قم بادخال كلمة سر موبينيل"), "the Mobinil password is asked for")
        Check(Forms.frmSetup.Visible, "the settings screen opens")
        Check(OpenState = 3, "a fresh install runs in its trial")
        Check(Val(Decode7Bit(Query("SELECT epass FROM epasst WHERE eid = 7").Rows(0)(0))) = 2, "frmDemo counts the launch")
    End Sub

    Public Sub SpentTrialDoesNotReachMenu()
        ' Runs in a child process because a spent trial ends the program with End, which would
        ' also end this runner.
        Dim output As String = RunChild("LoginTests.LogInOnSpentTrial")
        ' Without this line, a child that never reached the log-in would pass the next check as
        ' well.
        Check(output.Contains("logging in"), "the child ran")
        Check(Not output.Contains("menu reached"), "the program ends before the menu")
    End Sub

    ''' <summary>
    ''' Friend, so the main run, which looks for Public subs only, skips it; the child run also
    ''' takes NonPublic ones.
    ''' </summary>
    Friend Sub LogInOnSpentTrial()
        SetCarrierPasswords()
        Exec("update epasst set epass = ? where eid = 7", Encode7Bit("  60  "))
        Handlers("frmSetup") = Sub(f) f.Close()
        Console.WriteLine("logging in")
        LogIn()
        If Forms.frmMain.Visible Then Console.WriteLine("menu reached")
    End Sub

End Class
