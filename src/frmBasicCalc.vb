''' <summary>
''' Form that loads two numeric settings, f1 and f2, from the first row of currency_moves into text
''' boxes when it opens, and writes both back with a single update when the save button is clicked.
''' </summary>
Public Class frmBasicCalc

    Dim objData As CData

    Dim objDataTabletemp As DataTable

    Dim Donechange As Boolean

    Private Sub Reset()
        On Error Resume Next
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub

    Private Sub getStoredValues()
        On Error Resume Next
        ' Only row 0 is read; if the query fails or returns no rows, On Error Resume Next skips
        ' both assignments and the boxes keep their design-time text.
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  currency_moves ")
        txtGainMonyLem.Text = objDataTabletemp.Rows(0).Item("f1")
        txtGainValue.Text = objDataTabletemp.Rows(0).Item("f2")
    End Sub

    Private Sub frmBasicCalc_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Reset()
        getStoredValues()
    End Sub

    Private Sub btnSaveUsb_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveUsb.Click
        ' The update has no WHERE clause, so every row of currency_moves gets both values, and Val
        ' turns non-numeric text into 0.
        objData.DatabaseCommand("update  currency_moves set f1 = " & Val(txtGainMonyLem.Text) & " , f2 = " & Val(txtGainValue.Text) & "")
        MsgBox("OK", vbInformation, "نجم المبيعات")
    End Sub
End Class
