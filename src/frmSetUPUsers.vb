''' <summary>
''' Manages user records in the Eusers table through a form. On load it opens the data file and
''' fills the name list. Clicking a name shows that user's flags in the checkboxes, and the add and
''' delete buttons change the table and then refresh the list. Every query goes through objData, so
''' Reset must run before any other database method, and objDataTabletemp is reused as scratch space
''' by each query. Names are matched by exact ename, with single quotes doubled before they go into
''' SQL text.
''' </summary>
Public Class frmSetUPUsers
    Private objData As CData
    Private objDataTabletemp As DataTable
    Private objDataMain As DataTable
    Private TotalRecs As Integer = 0
    Private CurrIndexAr As Integer = 0
    Private LastInx As Integer
    Private Sub Reset()
        ' Under On Error Resume Next, a failure here leaves objData unset, and later queries then
        ' fail quietly under their own handlers.
        On Error Resume Next
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub
    Private Sub LoadAllUsers()
        On Error Resume Next
        LstNames.Items.Clear()
        ' DISTINCT lists each name once even if several rows share an ename, and clearing the list
        ' first keeps a reload from appending duplicates.
        objDataTabletemp = objData.QueryDatabase("SELECT distinct ename  FROM Eusers ")
        For RCABD As Integer = 0 To objDataTabletemp.Rows.Count - 1
            LstNames.Items.Add(objDataTabletemp.Rows(RCABD)("ename"))
        Next
    End Sub
    Private Sub LoadIDData(ByVal EEIDName As String)
        On Error Resume Next
        ' Doubling quotes keeps a name such as O'Neil from ending the literal, since it becomes
        ' 'O''Neil'.
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM Eusers where ename = '" & Replace(EEIDName, "'", "''") & "'")
        ' Only the first matching row is shown, and txtPass is left as it was.
        If objDataTabletemp.Rows.Count > 0 Then
            txtName.Text = objDataTabletemp.Rows(0)("ename")
            CK01.Checked = objDataTabletemp.Rows(0)("f1")
            CK02.Checked = objDataTabletemp.Rows(0)("f2")
            CK03.Checked = objDataTabletemp.Rows(0)("f3")
            CK04.Checked = objDataTabletemp.Rows(0)("f4")
            CK05.Checked = objDataTabletemp.Rows(0)("f5")
            CK06.Checked = objDataTabletemp.Rows(0)("f6")
            CK07.Checked = objDataTabletemp.Rows(0)("f7")
            CK08.Checked = objDataTabletemp.Rows(0)("f8")
            CK09.Checked = objDataTabletemp.Rows(0)("f9")
            CK10.Checked = objDataTabletemp.Rows(0)("f10")
            ' f11 maps to CK01X, matching the column order that ADDNewID writes.
            CK01X.Checked = objDataTabletemp.Rows(0)("f11")
        End If
    End Sub
    Private Function chkNameFb4(ByVal eeeR As String) As Boolean
        On Error Resume Next
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM Eusers where ename = '" & Replace(eeeR, "'", "''") & "'")
        ' Any existing row with this name counts as taken, so the user is warned and True stops
        ' the add.
        If objDataTabletemp.Rows.Count > 0 Then
            MsgBox("الاسم موجود من قبل ", vbCritical, "نجم المبيعات")
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub ADDNewID()
        On Error GoTo L0
        Dim StrSqlS As String = "Insert Into Eusers "
        ' f11 is listed before f10 so that the values below line up, with CK01X filling f11 and
        ' CK10 filling f10.
        StrSqlS &= "(ename,epass,f1,f2,f3,f4,f5,f6,f7,f8,f9,f11,f10)"
        StrSqlS &= "Values ("
        StrSqlS &= "'" & Replace(txtName.Text.Trim, "'", "''") & "', "
        ' The trimmed password passes through Encode7Bit before storing, and quotes in the result
        ' are doubled as well.
        StrSqlS &= "'" & Replace(Encode7Bit(txtPass.Text.Trim), "'", "''") & "', "
        ' Concatenating a Boolean inserts its text, True or False, as the column value.
        StrSqlS &= " " & CK01.Checked & " , "
        StrSqlS &= " " & CK02.Checked & " , "
        StrSqlS &= " " & CK03.Checked & " , "
        StrSqlS &= " " & CK04.Checked & " , "
        StrSqlS &= " " & CK05.Checked & " , "
        StrSqlS &= " " & CK06.Checked & " , "
        StrSqlS &= " " & CK07.Checked & " , "
        StrSqlS &= " " & CK08.Checked & " , "
        StrSqlS &= " " & CK09.Checked & " , "
        StrSqlS &= " " & CK01X.Checked & " , "
        StrSqlS &= " " & CK10.Checked & " ) "
        ' Any error while building or running the insert jumps to L0, which shows the failure
        ' message instead of the success one.
        objData.DatabaseCommand(StrSqlS)
        MsgBox("تم الاضافة بنجاح", vbInformation)
        Exit Sub
L0:
        MsgBox("يوجد خطء بالتسجيل", vbCritical, "نجم المبيعات")
    End Sub
    Private Sub ClearAllTxts()
        On Error Resume Next
        txtName.Text = ""
        txtPass.Text = ""
        ' A cleared form defaults to every flag checked.
        CK01.Checked = True
        CK02.Checked = True
        CK03.Checked = True
        CK04.Checked = True
        CK05.Checked = True
        CK06.Checked = True
        CK07.Checked = True
        CK08.Checked = True
        CK09.Checked = True
        CK10.Checked = True
        CK01X.Checked = True
    End Sub
    Private Sub Delete(ByVal EidCode As String)
        On Error GoTo L0
        ' Removes every row with this name, then reloads the list and clears the fields so the
        ' deleted user no longer appears.
        objData.DatabaseCommand("Delete From Eusers WHERE ename = '" & Replace(EidCode, "'", "''") & "'")
        LoadAllUsers()
        ClearAllTxts()
        MsgBox("تم الحذف بنجاح", vbInformation, "نجم المبيعات")
        Exit Sub
L0:
        MsgBox("يوجد خطء بالحذف", vbCritical, "نجم المبيعات")
    End Sub

    Private Sub frmSetUPUsers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
        LoadAllUsers()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If txtName.Text.Trim = "" Or txtPass.Text.Trim = "" Then
            MsgBox("اكمل الخانات الناقصة", vbCritical)
            Exit Sub
        End If
        ' The trimmed password must be exactly four characters, so "12345" or "abc" is rejected.
        If txtPass.Text.Trim.Length <> 4 Then
            MsgBox("كلمة المرور يجب ان تكون اربعة ارقام او حروف", vbCritical)
            Exit Sub
        End If
        ' chkNameFb4 has already shown its message, so this only stops the insert.
        If chkNameFb4(txtName.Text.Trim) Then Exit Sub
        ADDNewID()
        LoadAllUsers()
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        If txtName.Text.Trim = "" Then
            Exit Sub
        End If
        Delete(txtName.Text.Trim)
    End Sub

    Private Sub LstNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstNames.Click
        ' A click on empty list space leaves SelectedIndex at -1, which is ignored.
        If LstNames.SelectedIndex < 0 Then Exit Sub
        LoadIDData(LstNames.Items(LstNames.SelectedIndex))
    End Sub
End Class
