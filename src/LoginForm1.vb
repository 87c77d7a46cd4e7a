''' <summary>
''' Lists the distinct user names from the Eusers table, checks the typed password against the
''' chosen user's stored one, and on a match fills the module-wide permission flags, writes an
''' EntryLog row and shows frmMain. On load, Reset must run before LoadAllUsers, because every query
''' goes through objData2, which Reset creates. The OK button and the Enter key both lead to
''' GetUserPolicy. objDataTabletemp2 is a scratch table that each query replaces, and failures are
''' shown in a critical message box.
''' </summary>
Public Class LoginForm1

    Private objData2 As CData
    Private objDataTabletemp2 As DataTable
    Dim StoredPass As String


    Private Sub Reset()
        On Error GoTo ResetFailed

        ' MainDbPath begins with a backslash, so plain concatenation gives a path under the
        ' application folder.
        objData2 = New CData(Application.StartupPath & MainDbPath)

        Exit Sub
ResetFailed:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
    Private Sub LoadAllUsers()
        On Error GoTo LoadFailed
        LstNames.Items.Clear()
        ' DISTINCT lists a name once even if several rows carry it, and GetUserPolicy then uses
        ' only the first matching row.
        objDataTabletemp2 = objData2.QueryDatabase("SELECT distinct ename  FROM Eusers ")
        For i As Integer = 0 To objDataTabletemp2.Rows.Count - 1
            LstNames.Items.Add(objDataTabletemp2.Rows(i).Item("ename"))
        Next

        Exit Sub
LoadFailed:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub

    Private Sub GetUserPolicy()
        On Error GoTo PolicyFailed

        ' Single quotes are doubled so a name such as O'Neil stays inside the SQL literal.
        objDataTabletemp2 = objData2.QueryDatabase("SELECT  *  FROM Eusers where ename ='" & Replace(LstNames.Text, "'", "''") & "'")

        If objDataTabletemp2.Rows.Count > 0 Then
            Usrname = objDataTabletemp2.Rows(0).Item("ename")
            ' epass is stored as hex of packed 7-bit characters, so Decode7Bit turns it back into
            ' text before it is compared with the trimmed text box.
            UsrPass = Decode7Bit(objDataTabletemp2.Rows(0).Item("epass"))

            If UsrPass = PasswordTextBox.Text.Trim Then

                ' Columns f1 to f11 map in order onto bCK01 to bCK11, which other code reads as
                ' the logged-in user's rights.
                bCK01 = objDataTabletemp2.Rows(0).Item("f1")
                bCK02 = objDataTabletemp2.Rows(0).Item("f2")
                bCK03 = objDataTabletemp2.Rows(0).Item("f3")
                bCK04 = objDataTabletemp2.Rows(0).Item("f4")
                bCK05 = objDataTabletemp2.Rows(0).Item("f5")
                bCK06 = objDataTabletemp2.Rows(0).Item("f6")
                bCK07 = objDataTabletemp2.Rows(0).Item("f7")
                bCK08 = objDataTabletemp2.Rows(0).Item("f8")
                bCK09 = objDataTabletemp2.Rows(0).Item("f9")
                bCK10 = objDataTabletemp2.Rows(0).Item("f10")
                bCK11 = objDataTabletemp2.Rows(0).Item("f11")


                ' The date uses the invariant culture inside # delimiters, so 5 March is always
                ' written #03/05/yyyy# whatever the machine locale is. The time goes in as text.
                objData2.DatabaseCommand("Insert Into EntryLog (edate,etime,euser) Values (#" & _
                                             Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & _
                                             "#,'" & TimeOfDay.TimeOfDay.ToString & _
                                             "','" & Replace(Usrname, "'", "''") & "')")
                frmMain.Show()
                Me.Hide()
                Exit Sub
            Else
                MsgBox("كلمة المرور خاطئة", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Else
            ' An unknown name gets the same message as a wrong password.
            MsgBox("كلمة المرور خاطئة", MsgBoxStyle.Critical)
            Exit Sub

        End If


        Exit Sub
PolicyFailed:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub

    Private Sub getUsbCodes()
        On Error Resume Next


        objDataTabletemp2 = objData2.QueryDatabase("SELECT epass FROM  Eusers ")

        ' Any row at all returns early, so StoredPass is cleared only when Eusers is empty or the
        ' query failed.
        If objDataTabletemp2.Rows.Count > 0 Then

            Exit Sub
        End If
        StoredPass = ""


    End Sub


    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        On Error Resume Next

        ' If either box is blank, an error is shown and the database is never queried.
        If PasswordTextBox.Text.Trim = "" Or LstNames.Text.Trim = "" Then
            MsgBox("كلمة المرور خطأ", MsgBoxStyle.Critical)

        Else
            GetUserPolicy()
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        End
    End Sub

    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Reset()
        LoadAllUsers()
        ' Preselecting the first name means OK has a user to check without a click.
        If LstNames.Items.Count > 0 Then LstNames.SelectedIndex = 0

        Me.Text = Maintitletxt
    End Sub

    Private Sub PasswordTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Key code 13 is Enter, which runs the same path as clicking OK.
        If Asc(e.KeyChar) = 13 Then OK_Click(sender, e)
    End Sub


    Private Sub PasswordTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordTextBox.TextChanged

    End Sub
End Class
