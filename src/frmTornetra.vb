' The vendor dialog: the program's title, from the main menu and before the trial session ends.
Public Class frmTornetra

    Private Sub frmTornetra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = maintitle
        Me.lblTitle.Text = Maintitletxt
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
