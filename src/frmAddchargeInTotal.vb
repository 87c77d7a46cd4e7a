''' <summary>
''' Registers phone numbers under phonebook clients whose etype is 2, and queues amount requests for
''' numbers in the okconfnums table. Every query goes through the CData object that Reset opens on
''' load, and most results land in the shared objDataTabletemp table, which each new query replaces.
''' Lookups by code, name or number lead into GetClientData or GetClientDataName, which fill the
''' name box and the number list; btnSave_Click inserts a number only after chkNumberFb4 finds no
''' existing row for it. A request takes two steps: btnAddNumber_Click validates it and shows the
''' Prev preview panel, then btnOKPrev_Click inserts the row, or btnNO_Click discards it.
''' </summary>
Public Class frmAddchargeInTotal
    Dim objData2 As CData
    ''' <summary>
    ''' Scratch table shared by nearly every method; each query overwrites it, so a caller must read
    ''' its rows before calling another query method.
    ''' </summary>
    Dim objDataTabletemp As DataTable
    Dim objDataBook As DataTable
    Dim CurrIndex As Integer
    Dim Tempstr As String


    ''' <summary>
    ''' Must run before any other method that queries, which is why the Load handler calls it first;
    ''' the database path is built from the application's startup folder.
    ''' </summary>
    Private Sub Reset()
        On Error Resume Next
        objData2 = New CData(Application.StartupPath + "\data\mainshahn.tornetra")
    End Sub

    ''' <summary>
    ''' Fills the name combo with each distinct etype 2 client name in alphabetical order, clearing
    ''' old items first so a reload does not duplicate them.
    ''' </summary>
    Private Sub LoadAllComps()
        On Error Resume Next
        txtEname.Items.Clear()
        objDataTabletemp = objData2.QueryDatabase("SELECT distinct ename FROM phonebook where etype = 2 order by ename")
        For n As Integer = 0 To objDataTabletemp.Rows.Count - 1
            txtEname.Items.Add(objDataTabletemp.Rows(n).Item("ename"))
        Next
    End Sub


    ''' <summary>
    ''' Takes the last row of the ascending distinct ecode list and adds one, e.g. codes 1, 2, 5
    ''' give 6; an empty phonebook gives 1.
    ''' </summary>
    Private Function GetNextCode() As Integer
        On Error Resume Next
        Dim tempcode As Integer
        objDataTabletemp = objData2.QueryDatabase("SELECT distinct ecode FROM phonebook order by ecode")
        If objDataTabletemp.Rows.Count - 1 >= 0 Then
            tempcode = Val(objDataTabletemp.Rows(objDataTabletemp.Rows.Count - 1).Item("ecode")) + 1
        Else
            tempcode = 1
        End If
        Return tempcode
    End Function

    ''' <summary>
    ''' Builds the kid value by summing month, day, hour and minute and then appending the seconds
    ''' as text, e.g. 3 + 14 + 10 + 25 = 52 with 7 seconds gives "527", returned as 527.
    ''' </summary>
    Private Function GetEidToday() As Integer

        Dim eMonth As Integer = Today.Month
        Dim eDay As Integer = Today.Day
        Dim eHour As Integer = TimeOfDay.Hour
        Dim Eminute As Integer = TimeOfDay.Minute
        Dim eSec As Integer = TimeOfDay.Second
        Dim teststr As String = (eMonth + eDay + eHour + Eminute).ToString + eSec.ToString
        Return Val(teststr)
    End Function


    ''' <summary>
    ''' Matches a phonebook row of any etype by number and loads its code, then GetClientData shows
    ''' the client only when that code has etype 2 rows.
    ''' </summary>
    Private Sub FindtelNumber(ByVal eeeR As String)
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where telnum = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0).Item("ecode")
            GetClientData()
        End If
    End Sub

    Private Sub FindEname(ByVal eeeR As String)
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where ename = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0).Item("ecode")
            GetClientData()
        End If
    End Sub


    ''' <summary>
    ''' Returns the plain name for an etype 2 row, the name with a fixed suffix for any other etype,
    ''' and a fixed text when the number is absent; lstTelNums_SelectedIndexChanged relies on the
    ''' suffix making non-type-2 names differ from txtEname.
    ''' </summary>
    Private Function GetClientName(ByVal eeeR As String) As String
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where telnum = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            If objDataTabletemp.Rows(0).Item("etype") = 2 Then
                Return objDataTabletemp.Rows(0).Item("ename")
            Else
                Return objDataTabletemp.Rows(0).Item("ename") & "رقم عادى"
            End If
        Else
            Return "غير مسجل"
        End If
    End Function


    Private Sub GetClientData()
        On Error Resume Next
        ' A zero, negative or non-numeric code leaves the form untouched; otherwise the name,
        ' number and list are cleared before loading, so a code with no rows (such as one from
        ' btnNew) leaves empty fields ready for a new client.
        If Val(txtEcode.Text) <= 0 Then Exit Sub
        txtEname.Text = ""
        txtTelNum.Text = ""

        lstTelNums.Items.Clear()
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where etype = 2 and  ecode = " & Val(txtEcode.Text))
        Dim irow As Integer = objDataTabletemp.Rows.Count
        If irow > 0 Then
            txtEname.Text = objDataTabletemp.Rows(0).Item("ename")
            objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where  etype = 2 and  ecode = " & Val(txtEcode.Text))
            irow = objDataTabletemp.Rows.Count
            If irow > 0 Then
                For n As Integer = 0 To irow - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(n).Item("telnum"))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as GetClientData but keyed on the trimmed name, which also copies the first matching
    ''' row's code into txtEcode.
    ''' </summary>
    Private Sub GetClientDataName()
        On Error Resume Next
        If txtEname.Text.Trim = "" Then Exit Sub
        txtTelNum.Text = ""
        lstTelNums.Items.Clear()
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where etype = 2 and  ename = '" + txtEname.Text.Trim.Replace("'", "''") + "'")
        Dim irow As Integer = objDataTabletemp.Rows.Count
        If irow > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0).Item("ecode")
            objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where  etype = 2 and  ename = '" + txtEname.Text.Trim.Replace("'", "''") + "'")
            irow = objDataTabletemp.Rows.Count
            If irow > 0 Then
                For n As Integer = 0 To irow - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(n).Item("telnum"))
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' Returns True and shows the owner's name and code when the number already exists under any
    ''' etype, which blocks btnSave_Click from inserting it again.
    ''' </summary>
    Private Function chkNumberFb4(ByVal eeeR As String) As Boolean
        On Error Resume Next
        objDataTabletemp = objData2.QueryDatabase("SELECT * FROM phonebook where telnum = '" + eeeR.Replace("'", "''") + "'")
        If objDataTabletemp.Rows.Count > 0 Then
            MsgBox("الرقم موجود من قبل باسم" & objDataTabletemp.Rows(0).Item("ename") & " كود " & objDataTabletemp.Rows(0).Item("ecode"), MsgBoxStyle.Critical, "نجم المبيعات")
            Return True
        Else
            Return False
        End If
    End Function



    Private Sub frmAddchargeInTotal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
        LoadAllComps()
    End Sub

    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        On Error Resume Next
        ' Enter moves on only when exactly 11 digits are typed; any other Enter, being below "0",
        ' falls to the last branch and is swallowed along with every non-digit, while backspace
        ' passes through.
        If Asc(e.KeyChar) = 13 And txtNumber.Text.Length = 11 Then
            txtEmony.Focus()
        ElseIf Asc(e.KeyChar) = 8 Then
        ElseIf (Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > 57) Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub txtNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.LostFocus
        On Error Resume Next
        ' Looks the name up only when the label is still empty, and the TextChanged handler clears
        ' the label once the box is cut to one character or fewer, so retyping a number triggers a
        ' fresh lookup.
        If lblClientName.Text = "" And txtNumber.Text.Length = 11 Then
            lblClientName.Text = GetClientName(txtNumber.Text)
        End If
    End Sub

    Private Sub txtNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.TextChanged
        On Error Resume Next
        If txtNumber.Text.Length <= 1 Then
            lblClientName.Text = ""
        End If
        ' The first three digits pick the carrier radio button: 012 checks RBM, 010 checks RBV,
        ' 011 checks RBE; any other prefix leaves the current choice unchanged.
        If txtNumber.Text.Length >= 3 Then
            If txtNumber.Text.Substring(0, 3) = "012" Then
                RBM.Checked = True
                RBV.Checked = False
                RBE.Checked = False
            ElseIf txtNumber.Text.Substring(0, 3) = "010" Then
                RBM.Checked = False
                RBV.Checked = True
                RBE.Checked = False
            ElseIf txtNumber.Text.Substring(0, 3) = "011" Then
                RBM.Checked = False
                RBV.Checked = False
                RBE.Checked = True
            End If

        End If
    End Sub

    Private Sub txtEcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEcode.KeyPress
        On Error Resume Next
        ' Enter loads the client for the typed code and moves to the name box only if numbers were
        ' found; the check below then swallows the Enter itself, since 13 is below "0".
        If Asc(e.KeyChar) = 13 Then
            GetClientData()
            If lstTelNums.Items.Count > 0 Then
                txtEname.Focus()
            End If
        End If
        If Asc(e.KeyChar) = 8 Then
        ElseIf (Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > 57) Then
            e.KeyChar = ChrW(0)
        End If
    End Sub


    Private Sub txtTelNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next
        ' Enter runs the same search as the Search button.
        If Asc(e.KeyChar) = 13 Then
            btnSearch_Click(sender, e)
        End If

        If Asc(e.KeyChar) = 8 Then
        ElseIf (Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > 57) Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub btnAddNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNumber.Click
        On Error Resume Next
        ' Rejects a number that is not 11 characters or an amount that Val reads as zero or less,
        ' then asks for confirmation when the amount is below DefTypeMony.
        If txtNumber.Text.Length <> 11 Then
            MsgBox("خطء فى الرقم", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        If Val(txtEmony.Text) <= 0 Then
            MsgBox("ادخل المبلغ", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        If Val(txtEmony.Text) < DefTypeMony Then

            Dim iR As Integer
            iR = MsgBox("المبلغ اصغر من الحد المسموح به للجملة هل تريد الاستمرار", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "نجم المبيعات")
            If iR = vbNo Then
                Exit Sub
            End If
        End If
        If txtNumber.Text.Trim.Length = 11 Then
            ' Nothing is written here; the number and amount are copied into the preview panel,
            ' and the insert waits for btnOKPrev_Click or is dropped by btnNO_Click.
            txtNumPrev.Text = txtNumber.Text.Trim
            txtPrevMony.Text = Val(txtEmony.Text)
            Me.Prev.Visible = True
            btnOKPrev.Focus()

        Else
            Exit Sub

        End If
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        On Error Resume Next
        ' GetClientData then clears the name and number fields, because the new code has no rows
        ' yet.
        txtEcode.Text = GetNextCode()
        GetClientData()
        lblInfo.Text = ""
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        On Error Resume Next
        ' Name, code and number must all be non-empty, and the number must not already exist under
        ' any client.
        If txtEname.Text.Trim.Length <= 0 Or txtEcode.Text.Trim.Length <= 0 Or txtTelNum.Text.Trim.Length <= 0 Then
            MsgBox("اكمل البيانات الناقصة من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        If chkNumberFb4(txtTelNum.Text.Trim) Then
            Exit Sub
        End If
        Dim iComp As Integer
        ' Carrier code follows the radio buttons: RBM gives 1, RBV gives 2, and anything else,
        ' including RBE, gives 3.
        If RBM.Checked = True Then
            iComp = 1
        ElseIf RBV.Checked = True Then
            iComp = 2
        Else
            iComp = 3
        End If

        ' Under On Error Resume Next, clearing Err first means the check after the insert reflects
        ' only that insert, so a failed insert skips the success message.
        Err.Clear()
        objData2.DatabaseCommand("Insert Into phonebook (ecode,ecomp,telnum,etype ,ename) Values (" + CStr(Val(txtEcode.Text.Trim)) + "," + iComp.ToString + ",'" + txtTelNum.Text.Trim.Replace("'", "''") + "',2,'" + txtEname.Text.Trim.Replace("'", "''") + "')")
        If Err.Number <> 0 Then Exit Sub
        Tempstr = "تم اضافة الرقم  " + txtTelNum.Text.Trim + " الى العميل " + txtEname.Text.Trim + " بنجاح "

        GetClientData()
        lblInfo.Text = Tempstr
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        On Error Resume Next
        If txtTelNum.Text.Trim = "" Then Exit Sub
        ' Deletes every phonebook row with this number, whatever its client or etype.
        objData2.DatabaseCommand("delete from phonebook where telnum = '" + txtTelNum.Text.Trim.Replace("'", "''") + "' ")
        If Err.Number <> 0 Then Exit Sub
        MsgBox("تم الحذف", MsgBoxStyle.Information, "نجم المبيعات")
    End Sub

    Private Sub txtEname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEname.Click
        GetClientDataName()
    End Sub

    Private Sub txtEname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEname.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            GetClientDataName()
            txtTelNum.Focus()
        End If

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        On Error Resume Next
        ' An 11-character number takes precedence; otherwise the name is searched only when it is
        ' longer than three characters.
        If txtTelNum.Text.Trim.Length = 11 Then
            FindtelNumber(txtTelNum.Text.Trim)
        ElseIf txtEname.Text.Length > 3 Then
            FindEname(txtEname.Text.Trim)
        End If
    End Sub

    Private Sub btnOKPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKPrev.Click
        lblInfo.Text = ""
        Dim iType As Integer
        ' Carrier code is derived from the radio buttons the same way as in btnSave_Click and is
        ' stored in kcode.
        If Me.RBM.Checked = True Then
            iType = 1
        ElseIf Me.RBV.Checked = True Then
            iType = 2
        Else
            iType = 3
        End If
        ' The date is formatted MM/dd/yyyy with the invariant culture and wrapped in # as a date
        ' literal, so the stored date does not depend on the machine's regional settings; emony
        ' and emonyval both take the amount, ecode and enum are "0", etype is 2, and kid comes
        ' from GetEidToday.
        Dim sqq As String = "Insert Into okconfnums (etel,etime,edate,ecode,ename,enum,emony,emonyval,etype,kcode,kid) Values ('" & txtNumPrev.Text.Trim.Replace("'", "''") & "','" & TimeOfDay.TimeOfDay.ToString & "'," & "#" & Today.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#" & ",'" & "0" & "','" & lblClientName.Text.Trim.Replace("'", "''") & "'" & ",'" & "0" & "'," & Val(txtPrevMony.Text) & "," & Val(txtPrevMony.Text) & "," & "2" & "," & iType.ToString & " , " & GetEidToday.ToString & " )"
        objData2.DatabaseCommand(sqq)
        Tempstr = "تم اضافة طلب شحن مبلغ  " & Val(txtPrevMony.Text) & " الى الرقم " & txtNumPrev.Text.Trim & " بنجاح "
        ' Clears the entry and preview fields and hides the panel so the next number can be typed
        ' straight away.
        txtNumber.Text = ""
        txtEmony.Text = ""
        Prev.Visible = False
        txtNumPrev.Text = ""
        txtPrevMony.Text = ""
        txtNumber.Focus()
        lblInfo.Text = Tempstr
        ' Only forms whose window handle has been created are refreshed, so forms that were never
        ' shown are not created just to reload their lists.
        If frmCharge.IsHandleCreated Then
            frmCharge.btnReadNums_Click(sender, e)
        End If
        If frmChargeE.IsHandleCreated Then
            frmChargeE.btnReadNums_Click(sender, e)
        End If
        If frmChargeS.IsHandleCreated Then
            frmChargeS.btnReadNums_Click(sender, e)
        End If
    End Sub

    Private Sub txtTelNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTelNum.TextChanged
        ' Mirrors the prefix-to-carrier mapping of txtNumber_TextChanged, so picking or typing a
        ' client number also sets the carrier.
        If txtTelNum.Text.Length >= 3 Then
            If txtTelNum.Text.Substring(0, 3) = "012" Then
                RBM.Checked = True
                RBV.Checked = False
                RBE.Checked = False
            ElseIf txtTelNum.Text.Substring(0, 3) = "010" Then
                RBM.Checked = False
                RBV.Checked = True
                RBE.Checked = False
            ElseIf txtTelNum.Text.Substring(0, 3) = "011" Then
                RBM.Checked = False
                RBV.Checked = False
                RBE.Checked = True
            End If
        End If
    End Sub

    Private Sub txtEmony_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmony.KeyPress
        ' Enter with a positive amount submits through the same validation as the Add button;
        ' other keys follow the digits-and-backspace filter.
        If Asc(e.KeyChar) = 13 And Val(txtEmony.Text) > 0 Then
            btnAddNumber_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 8 Then
        ElseIf (Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > 57) Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub lstTelNums_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTelNums.SelectedIndexChanged
        If lstTelNums.SelectedIndex >= 0 Then
            ' Copies the chosen number into both boxes; if its looked-up name does not match the
            ' selected client, as happens for numbers that are not etype 2, the fields are cleared
            ' and the list is reloaded for the typed name.
            txtTelNum.Text = lstTelNums.Items.Item(lstTelNums.SelectedIndex)
            txtNumber.Text = lstTelNums.Items.Item(lstTelNums.SelectedIndex)
            lblClientName.Text = GetClientName(txtNumber.Text)
            If Not lblClientName.Text.Trim = txtEname.Text.Trim Then
                lblInfo.Text = "حدد العميل بشكل صحيح"
                lblClientName.Text = ""
                txtTelNum.Text = ""
                txtNumber.Text = ""
                GetClientDataName()
            Else
                lblInfo.Text = ""
            End If
        End If
    End Sub

    Private Sub txtEmony_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmony.TextChanged
        lblInfo.Text = ""
    End Sub

    ''' <summary>
    ''' Cancels the preview: clears the entry and preview fields and hides the panel without writing
    ''' anything.
    ''' </summary>
    Private Sub btnNO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNO.Click
        txtNumber.Text = ""
        txtEmony.Text = ""
        Prev.Visible = False
        txtNumPrev.Text = ""
        txtPrevMony.Text = ""
        txtNumber.Focus()
    End Sub
End Class
