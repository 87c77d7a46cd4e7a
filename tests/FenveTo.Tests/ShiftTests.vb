' Closing a shift from frmMain.btnTodayMM through frmSheftClose.
Public Class ShiftTests

    Public Sub CloseShiftMovesItOn()
        ' Setting the passwords first lets LogIn reach the full menu, which starts at shift 1.
        SetCarrierPasswords()
        LogIn()
        Check(Forms.frmMain.lblSheft.Text = "1", "shift 1 at start")
        ' No reply is queued here, unlike in RefusedCloseKeepsShift, so the confirmation raised by
        ' btnCloseSheft goes ahead.
        Handlers("frmSheftClose") = Sub(f)
                                        Check(CType(f, frmSheftClose).lblSheft.Text = "1", "the screen shows the current shift")
                                        CType(f, frmSheftClose).btnCloseSheft.PerformClick()
                                        f.Close()
                                    End Sub
        Forms.frmMain.btnTodayMM.PerformClick()
        Check(SawMessage("هل تريد اقفال الشيفت"), "the close is confirmed")
        ' Closing shift 1 must move CurrSheeft and the menu label to 2 and add a todayMM row for
        ' shift 2 dated today.
        Check(CurrSheeft = 2 AndAlso Forms.frmMain.lblSheft.Text = "2", "the menu shows shift 2")
        Check(Query("SELECT * FROM todayMM WHERE temm = 2 AND edate = #" & Date.Today & "#").Rows.Count = 1, "the next todayMM row of today")
    End Sub

    Public Sub EmptyShiftTableStarts()
        ' Every shift row is removed first. The menu must still open and show whatever CurrSheeft
        ' holds.
        Exec("DELETE FROM todayMM")
        SetCarrierPasswords()
        LogIn()
        Check(Forms.frmMain.Visible AndAlso Forms.frmMain.lblSheft.Text = CStr(CurrSheeft), "the menu opens with no shift row")
    End Sub

    Public Sub RefusedCloseKeepsShift()
        LogIn()
        ' The queued No answers the close confirmation, so todayMM must keep its single starting
        ' row.
        Dialogs.Replies.Enqueue(DialogResult.No)
        Handlers("frmSheftClose") = Sub(f)
                                        CType(f, frmSheftClose).btnCloseSheft.PerformClick()
                                        f.Close()
                                    End Sub
        Forms.frmMain.btnTodayMM.PerformClick()
        Check(Query("SELECT * FROM todayMM").Rows.Count = 1, "no new shift")
    End Sub

End Class
