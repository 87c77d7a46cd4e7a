''' <summary>
''' Form that maintains lists of allowed amounts in allowedMoney, grouped by a code of 1, 2 or 3
''' picked with three radio buttons. GetAllNums fills the list box with the amounts for one code,
''' sorted by amount, and runs again after each insert or delete. Picking a list entry copies it
''' into the text box, so the delete button removes whatever amount the box then holds. Enter or the
''' add button inserts the typed amount for the current code unless that pair already exists.
''' </summary>
Public Class frmBasicValues

    Dim objData As CData

    Dim objDataTabletemp As DataTable

    Dim objDataBook As DataTable

    Dim Donechange As Boolean

    Private Sub Reset()
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub

    Private Sub GetAllNums(ByVal EEss As Integer)
        ' Clears the list first, so an empty result leaves the list box empty rather than holding
        ' the previous code's amounts.
        objDataBook = objData.QueryDatabase("SELECT * FROM allowedMoney where ecode = " & EEss & " order by emony")
        lstValues.Items.Clear()
        If objDataBook.Rows.Count > 0 Then
            Dim II As Integer
            For II = 0 To objDataBook.Rows.Count - 1
                lstValues.Items.Add(objDataBook.Rows(II).Item("emony"))
            Next II
        End If
    End Sub

    Private Sub frmBasicValues_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Reset()
        ' Code 1 is the list shown when the form opens.
        GetAllNums(1)
    End Sub

    Private Sub btnOKPrev_Click(sender As System.Object, e As System.EventArgs) Handles btnOKPrev.Click
        Dim EE As Integer
        ' RBM maps to 1 and RBV to 2; anything else, including no button checked, falls to 3. The
        ' same mapping is repeated in the mouse-click and delete handlers.
        If RBM.Checked = True Then
            EE = 1
        ElseIf RBV.Checked = True Then
            EE = 2
        Else
            EE = 3
        End If
        objDataBook = objData.QueryDatabase("SELECT * FROM allowedMoney where ecode = " & EE & " and emony = " & Val(txtEmony.Text) & "")
        ' When a row with this code and amount already exists, nothing is inserted and the list is
        ' not reloaded; the text box is cleared in both cases.
        If objDataBook.Rows.Count > 0 Then
        Else
            objData.DatabaseCommand("Insert Into allowedMoney (ecode,emony) Values ( " & EE & " ,  " & Val(txtEmony.Text) & ")")
            GetAllNums(EE)
        End If
        txtEmony.Text = ""
    End Sub

    ''' <summary>
    ''' Wired to MouseClick rather than CheckedChanged, so the list reloads only when a radio button
    ''' is clicked with the mouse.
    ''' </summary>
    Private Sub RBM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBV.MouseClick, RBM.MouseClick, RBE.MouseClick
        Dim EE As Integer
        If RBM.Checked = True Then
            EE = 1
        ElseIf RBV.Checked = True Then
            EE = 2
        Else
            EE = 3
        End If
        GetAllNums(EE)
    End Sub

    Private Sub lstValues_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstValues.SelectedIndexChanged
        If lstValues.SelectedIndex >= 0 Then
            txtEmony.Text = lstValues.Items(lstValues.SelectedIndex)
        End If
    End Sub

    Private Sub btnDel_Click(sender As System.Object, e As System.EventArgs) Handles btnDel.Click
        Dim EE As Integer
        If RBM.Checked = True Then
            EE = 1
        ElseIf RBV.Checked = True Then
            EE = 2
        Else
            EE = 3
        End If
        objData.DatabaseCommand("delete from allowedMoney where ecode = " & EE & " and emony = " & Val(txtEmony.Text) & " ")
        GetAllNums(EE)
    End Sub

    Private Sub txtEmony_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmony.KeyPress
        ' Enter with an amount above 0 reuses the add handler; zero or non-numeric text does
        ' nothing.
        If Asc(e.KeyChar) = Keys.Enter And Val(txtEmony.Text) > 0 Then
            btnOKPrev_Click(sender, e)
        End If
    End Sub

    Private Sub txtEmony_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtEmony.TextChanged

    End Sub
End Class
