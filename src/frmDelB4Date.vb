''' <summary>
''' Deletes records dated before a chosen day from several tables of the data file opened at load.
''' On load the form opens the CData connection in Reset and sets the date to one year before today.
''' The delete button asks for confirmation twice and writes a row to DALog. It then deletes from
''' each table in a fixed order while advancing the progress bar.
''' </summary>
Public Class frmDelB4Date
    Dim objDataSHN As CData
    Dim objDataTabletemp As DataTable
    Private Sub Reset()
        On Error Resume Next
        ' An error here only shows a message; objDataSHN then stays Nothing, which btnEdate_Click
        ' checks before doing anything.
        objDataSHN = New CData(Application.StartupPath & "\" & "data\mainshahn.tornetra")
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
    Private Sub DelFromTable(ByVal eeTable As String)
        ' Only rows strictly earlier than the chosen date are removed, and rows on that date stay.
        ' The date is written month first as #MM/dd/yyyy# in the invariant culture, so the query
        ' does not depend on regional settings.
        objDataSHN.DatabaseCommand("Delete From " & eeTable & " WHERE edate < #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#")
    End Sub
    Private Sub frmDelB4Date_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Reset()
        BDate.Value = DateAdd(DateInterval.Year, -1, Today.Date)
    End Sub

    Private Sub btnEdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdate.Click
        Dim x As Int32
        If objDataSHN Is Nothing Then Exit Sub
        x = MsgBox("هل انت متأكد انك تريد حذف البيانات من البرنامج قبل التاريخ " & vbCrLf & BDate.Value, MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If x = vbNo Then Exit Sub
        x = MsgBox("كل البيانات قبل التاريخ المحدد سوف تفقد تماما قبل التاريخ " & vbCrLf & BDate.Value & vbCrLf & "هل مازلت تريد الحذف", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If x = vbNo Then Exit Sub
        ' The log row is written before any delete, and f1 stores the cutoff in its default string
        ' form rather than the invariant format used for edate.
        objDataSHN.DatabaseCommand("Insert Into DALog (edate,etime,euser,f1) Values (" & _
                                   "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                   TimeOfDay.TimeOfDay.ToString & "','" & Replace(Usrname, "'", "''") & "','" & BDate.Value & "')")
        ' Progress values are fixed checkpoints, and the DoEvents after each lets the bar repaint
        ' between the deletes.
        PB1.Value = 5
        Application.DoEvents()

        Call DelFromTable("FaultDone")
        PB1.Value = 10
        Application.DoEvents()

        Call DelFromTable("chargedone")
        PB1.Value = 40
        Application.DoEvents()


        Call DelFromTable("ImpSms")
        PB1.Value = 50
        Application.DoEvents()

        Call DelFromTable("incomereps")
        PB1.Value = 60
        Application.DoEvents()

        Call DelFromTable("incomesms")
        PB1.Value = 70
        Application.DoEvents()

        Call DelFromTable("todayMM")
        PB1.Value = 75
        Application.DoEvents()


        PB1.Value = 80
        Application.DoEvents()


        Call DelFromTable("todaysmoves")
        PB1.Value = 88
        Application.DoEvents()


        Call DelFromTable("wantednumsdel")
        PB1.Value = 99
        MsgBox("OK", vbInformation, "نجم المبيعات")

    End Sub
End Class
