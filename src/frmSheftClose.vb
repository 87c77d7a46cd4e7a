''' <summary>
''' Closes the current shift. After a yes/no confirmation, it reads the highest temm in todayMM,
''' inserts the next number with today's date, and shows the new shift on this form and on frmMain.
''' Load must build the CData over the data file before the button can query.
''' </summary>
Public Class frmSheftClose
    Dim objData As CData
    Dim objDataTabletemp As DataTable

    Private Sub Reset()
        On Error Resume Next
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub

    Private Sub frmSheftClose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Reset()
        Me.lblSheft.Text = CurrSheeft
    End Sub

    ''' <summary>
    ''' Closing a shift adds the next todayMM row with today's date. Every transaction after it
    ''' carries the new CurrSheeft in sheeft.
    ''' </summary>
    Private Sub btnCloseSheft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseSheft.Click
        Dim x As Int32
        x = MsgBox("هل تريد اقفال الشيفت رقم " & CurrSheeft, MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If x = vbNo Then Exit Sub
        objDataTabletemp = objData.QueryDatabase("SELECT temm FROM  todayMM order by temm")
        ' Rows are ordered by temm, so the last row holds the highest shift: stored 1,2,5 gives 5,
        ' and 6 is inserted. An empty table keeps CurrSheeft as it was.
        If objDataTabletemp.Rows.Count > 0 Then CurrSheeft = objDataTabletemp.Rows(objDataTabletemp.Rows.Count - 1).Item("temm")
        ' Date.Today has no time part, so CData stores it as yyyy-MM-dd text.
        objData.DatabaseCommand("Insert Into todayMM (temm,edate) Values (?,?)", CurrSheeft + 1, Date.Today)
        CurrSheeft = CurrSheeft + 1
        Me.lblSheft.Text = CurrSheeft
        frmMain.lblSheft.Text = CurrSheeft
        MsgBox("OK", vbInformation, "نجم المبيعات")
    End Sub
End Class
