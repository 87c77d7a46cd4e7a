' Retail and wholesale order entry, from frmMain's "إدخال رقم قطاعى" and "إدخال رقم جملة": the
' client is picked from the phonebook, the carrier follows the number's prefix, and the order waits
' in okconfnums for the charge screens.
Public Class OrderTests

    ' A phonebook client, then the log-in.
    Private Sub ClientThenLogIn(ByVal carrier As Integer, ByVal number As String, ByVal etype As Integer, ByVal name As String)
        ' ecode is always 1; the carrier code, number, client type and name come from the caller,
        ' and the row is in the file before the log-in opens any screen.
        Exec("insert into phonebook (ecode, ecomp, telnum, etype, ename) values (1, ?, ?, ?, ?)", carrier, number, etype, name)
        SettingsTests.LogInWithPasswords()
    End Sub

    ' Finds the number in the client book and picks it from the client's numbers.
    Private Sub PickNumber(ByVal number As String, ByVal telNum As TextBox, ByVal search As Button, ByVal numbers As ListBox)
        telNum.Text = number
        search.PerformClick()
        ' Assumes the search listed at least one number; the tests read the carrier and the client
        ' name only after this pick.
        numbers.SelectedIndex = 0
    End Sub

    Public Sub RetailOrderQueued()
        ' Allows amount 10 for carrier code 1, the amount btnEmon10 picks below; the refusal test
        ' allows 10 for carrier code 2 and enters 15.
        Exec("insert into allowedMoney (ecode, emony) values (1, 10)")
        ClientThenLogIn(1, "01234567890", 1, "Ahmed")
        Forms.frmMain.btnMain02.PerformClick()
        With Forms.frmAddChargeIN
            PickNumber("01234567890", .txtTelNum, .btnSearch, .lstTelNums)
            Check(.RBM.Checked AndAlso .lblClientName.Text = "Ahmed", "Mobinil and the client's name")
            .btnEmon10.PerformClick()
            .btnAddNumber.PerformClick()
            Check(.Prev.Visible AndAlso .txtNumPrev.Text = "01234567890" AndAlso .txtPrevMony.Text = "10", "the preview")
            .btnOKPrev.PerformClick()
        End With
        Dim r As DataRowCollection = Query("SELECT * FROM okconfnums WHERE edate = #" & Today & "#").Rows
        Check(r.Count = 1, "one order queued today")
        ' kcode is compared with the text "1" and etype with the number 1, matching the client row
        ' inserted above.
        Check(r(0)("etel") = "01234567890" AndAlso r(0)("emony") = 10 AndAlso r(0)("kcode") = "1" AndAlso r(0)("etype") = 1 AndAlso r(0)("ename") = "Ahmed", "the retail order")
    End Sub

    Public Sub RetailOrderRefusedForAmountNotAllowed()
        Exec("insert into allowedMoney (ecode, emony) values (2, 10)")
        SettingsTests.LogInWithPasswords()
        Forms.frmMain.btnMain02.PerformClick()
        With Forms.frmAddChargeIN
            ' No client is picked; the carrier radio follows the number's prefix, so 010 here must
            ' give RBV.
            .txtNumber.Text = "01012345678"
            .txtEmony.Text = "15"
            .btnAddNumber.PerformClick()
            Check(.RBV.Checked AndAlso Not .Prev.Visible, "Vodafone, and no preview")
        End With
        Check(SawMessage("قيمة شحن غير مسموحة"), "the amount is refused")
        ' The whole table is counted, not only today's rows: a refused amount queues nothing at
        ' all.
        Check(Query("SELECT * FROM okconfnums").Rows.Count = 0, "nothing queued")
    End Sub

    Public Sub WholesaleOrderQueued()
        ' No allowedMoney row is inserted here, yet the 600 below is expected to be queued.
        ClientThenLogIn(3, "01112345678", 2, "Trader")
        Forms.frmMain.Button1.PerformClick()
        With Forms.frmAddchargeInTotal
            PickNumber("01112345678", .txtTelNum, .btnSearch, .lstTelNums)
            Check(.RBE.Checked AndAlso .lblClientName.Text = "Trader", "Etisalat and the client's name")
            .txtEmony.Text = "600"
            .btnAddNumber.PerformClick()
            Check(.Prev.Visible, "the preview")
            .btnOKPrev.PerformClick()
        End With
        Dim r As DataRowCollection = Query("SELECT * FROM okconfnums").Rows
        ' For this wholesale order, emonyval is expected to equal emony, 600.
        Check(r.Count = 1 AndAlso r(0)("etel") = "01112345678" AndAlso r(0)("emony") = 600 AndAlso r(0)("emonyval") = 600, "one wholesale order")
        Check(r(0)("kcode") = "3" AndAlso r(0)("etype") = 2 AndAlso r(0)("ename") = "Trader", "for Etisalat, wholesale, to the client")
    End Sub

End Class
