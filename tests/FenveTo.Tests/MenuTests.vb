' Every menu button that needs no modem opens its screen.
Public Class MenuTests

    Public Sub EveryScreenOpens()
        SetCarrierPasswords()
        LogIn()
        Dim menu = Forms.frmMain
        ' Buttons whose screens open without blocking; Application.OpenForms is indexed by each
        ' form's Name.
        Dim screens As New Dictionary(Of Button, String) From {{menu.btnMain02, "frmAddChargeIN"}, {menu.Button1, "frmAddchargeInTotal"},
            {menu.btnMain03, "frmAnalyser"}, {menu.btnAnlyser2, "frmAnalyser2"}, {menu.btnAnlyser3, "frmanlyser03"}, {menu.btnAnlyser4, "frmAnalyser4"},
            {menu.btnImpSms, "frmImpSms"}, {menu.btnMain05, "frmSumary"}, {menu.btnMain04, "frmBasicValues"}}
        For Each screen In screens
            screen.Key.PerformClick()
            Pump(300)
            Check(Application.OpenForms(screen.Value) IsNot Nothing AndAlso Application.OpenForms(screen.Value).Visible, screen.Value & " opens")
        Next
        Dim shown As New List(Of String)
        For Each button As Button In {menu.btnUsers, menu.btnMonyRools, menu.btnTodayMM, menu.btnTornetra}
            Dim name As String = button.Name
            For Each modal As String In {"frmSetUPUsers", "frmBasicCalc", "frmSheftClose", "frmTornetra"}
                ' All four handlers are set again before each click, since Dialogs.Answer removes
                ' a handler once it has run; entries left unused are overwritten.
                Handlers(modal) = Sub(f)
                                      shown.Add(f.Name & ":" & f.Text)
                                      f.Close()
                                  End Sub
            Next
            button.PerformClick()
        Next
        ' Handlers run only for modal forms, so four entries also show that each button opened its
        ' dialog modally.
        Check(shown.Count = 4, "the four dialogs open")
        Check(shown.Contains("frmTornetra:" & maintitle), "the vendor dialog shows the program's title")
        ' Seen is cleared before each test, so zero means no message box appeared during any of
        ' the clicks.
        Check(Dialogs.Seen.Count = 0, "no error box")
    End Sub

End Class
