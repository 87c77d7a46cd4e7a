' CData takes the Access SQL the forms send: #date# literals month first whatever the culture, and LIKE with *.
Imports System.Globalization
Imports System.Threading

Public Class CDataTests

    Public Sub DateLiteralFindsRowOfThatDay()
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' en-GB reads dates day first, so any literal read by the current culture would swap day
        ' and month here.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            Dim data As New CData(Application.StartupPath & "\data\mainshahn.tornetra")
            ' The two rows have day and month swapped, so a literal read day first would return
            ' the other row.
            data.DatabaseCommand("Insert Into DALog (edate,etime,euser,f1) Values (#" & New Date(2026, 3, 4).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#,'10:00:00','a','x')")
            data.DatabaseCommand("Insert Into DALog (edate,etime,euser,f1) Values (#" & New Date(2026, 4, 3).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#,'10:00:00','b','x')")
            Dim rows As DataTable = data.QueryDatabase("SELECT * FROM DALog WHERE edate = #" & New Date(2026, 3, 4).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#")
            Check(rows.Rows.Count = 1 AndAlso rows.Rows(0)("euser") = "a", "the row of 4 March only")
            Check(rows.Rows(0)("edate") = New Date(2026, 3, 4), "the date comes back as a Date")
            ' The bound is the first day of the later row's month, so only the earlier row falls
            ' before it.
            Check(data.QueryDatabase("SELECT * FROM DALog WHERE edate < #" & New Date(2026, 4, 1).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#").Rows.Count = 1, "a range compares dates")
        Finally
            ' Restored in Finally so a failing Check does not leave en-GB set for the tests that
            ' follow.
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    Public Sub LikeWithStarFindsPartialNumber()
        Dim data As New CData(Application.StartupPath & "\data\mainshahn.tornetra")
        data.DatabaseCommand("Insert Into chargedone (etel,emony,kcode) Values ('01001234567',10,'1')")
        data.DatabaseCommand("Insert Into chargedone (etel,emony,kcode) Values ('01109999999',10,'1')")
        ' Only the first number contains 1234, and '*' is the Access wildcard. val(kcode) turns
        ' the text code into a number before comparing.
        Dim rows As DataTable = data.QueryDatabase("SELECT * FROM chargedone WHERE etel like '*1234*' and val(kcode) = 1")
        Check(rows.Rows.Count = 1 AndAlso rows.Rows(0)("etel") = "01001234567", "the partial number matches one row")
    End Sub

End Class
