' The log-in and first start, through LoginForm1 and frmMain as the program joins them.
Public Class LoginTests

    Public Sub RightPasswordOpensMenuAndWritesEntryLog()
        LogIn()
        Check(Forms.frmMain.Visible, "the menu is shown")
        Check(Forms.frmMain.btnUsers.Visible AndAlso Forms.frmMain.btnMain06.Visible, "the user's buttons are shown")
        Check(Query("SELECT * FROM EntryLog WHERE euser = 'admin' AND edate = #" & Date.Today & "#").Rows.Count = 1, "one EntryLog row of today")
    End Sub

End Class
