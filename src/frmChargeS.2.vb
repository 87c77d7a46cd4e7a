' Code-behind helpers for a recharge form: they check recharge amounts against an allowed list,
' look up and fill client data from a phonebook table, number new clients, mirror the current
' operation on a preview window, and log incoming SMS messages. Most lookups share the class-level
' table objDataTabletemp, which each query overwrites, so a caller must read a result before
' calling another lookup. All queries go through objDataSHN, which Reset rebuilds.
Imports System.Management
Imports System.Threading

Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps the selected radio button to company code 1, 2 or 3 (any other selection gives 3) and
    ''' returns True only if allowedMoney has a row for that code and amount; a failed query jumps
    ''' to ValueFail and returns False without a message.
    ''' </summary>
    Private Function chkThisValue(ByVal eeeR As Integer) As Boolean
        On Error GoTo ValueFail
        Dim emonycode As Integer
        If RBM.Checked Then
            emonycode = 1
        ElseIf RBV.Checked Then
            emonycode = 2
        Else
            emonycode = 3
        End If
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM allowedMoney where ecode = " & emonycode & " and emony = " & eeeR & "")
        If objDataTabletemp.Rows.Count > 0 Then
            Return True
        Else
            MsgBox("قيمة شحن غير مسموحة فى هذة الشركة", MsgBoxStyle.Critical, "نجم المبيعات")
            Return False
        End If
ValueFail:
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the data object on the data file under the startup folder; a failure here is
    ''' silently ignored.
    ''' </summary>
    Private Sub Reset()
        On Error Resume Next
        objDataSHN = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub

    ''' <summary>
    ''' The preview form is touched only once its window handle exists, so nothing is written to a
    ''' window that is not yet open.
    ''' </summary>
    Private Sub ShowSecPrev(ByVal Emony As Integer, ByVal Telnumber As String)
        If frmPreview.IsHandleCreated Then
            frmPreview.txtType.Text = "شحن"
            frmPreview.txtPrevMony.Text = Emony
            frmPreview.txtNumPrev.Text = Telnumber.Trim
        End If
    End Sub
    Private Sub ShowSecOK()
        If frmPreview.IsHandleCreated Then
            frmPreview.txtType.Text = "#"
            frmPreview.txtPrevMony.Text = "#"
            frmPreview.txtNumPrev.Text = "شكرا لك"
        End If
    End Sub
    Private Sub ShowSecNO()
        If frmPreview.IsHandleCreated Then
            frmPreview.txtType.Text = "#"
            frmPreview.txtPrevMony.Text = "#"
            frmPreview.txtNumPrev.Text = "#"
        End If
    End Sub

    ''' <summary>
    ''' Adds gainValue to amounts at or below GainMonyLem; with a limit of 100 and a gain of 2, an
    ''' amount of 50 gives 52 and an amount of 150 gives 150.
    ''' </summary>
    Private Function GetMonyVal(ByVal EEmony As Double) As Double
        If EEmony <= GainMonyLem Then
            Return EEmony + gainValue
        Else
            Return EEmony
        End If
    End Function

    ''' <summary>
    ''' The list is cleared first so that repeated calls do not duplicate names.
    ''' </summary>
    Private Sub LoadAllComps()
        On Error Resume Next
        txtEname.Items.Clear()
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT distinct ename FROM phonebook where etype = 1 order by ename")
        Dim D1 As Integer = objDataTabletemp.Rows.Count - 1
        Dim D2 As Integer : D2 = 0
        If D1 >= 0 Then
            For D2 = 0 To D1
                txtEname.Items.Add(objDataTabletemp.Rows(D2)("ename"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Errors propagate to the caller. The codes are sorted ascending, so the last row holds the
    ''' highest one: codes 1, 2 and 7 give 8, and an empty table gives 1.
    ''' </summary>
    Private Function GetNextCode() As Integer
        On Error GoTo 0
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT distinct ecode FROM phonebook order by ecode")
        If objDataTabletemp.Rows.Count - 1 >= 0 Then
            Return Val(objDataTabletemp.Rows(objDataTabletemp.Rows.Count - 1)("ecode")) + 1
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Joins the sum of month, day, hour and minute with the seconds as digits: March 14 at
    ''' 10:05:07 gives 32 and 7, which makes 327.
    ''' </summary>
    Private Function GetEidToday() As Integer
        Dim m1 As Integer = Today.Month
        Dim d1 As Integer = Today.Day
        Dim h1 As Integer = TimeOfDay.Hour
        Dim s1 As Integer = TimeOfDay.Minute
        Dim s2 As Integer = TimeOfDay.Second
        Return Val((m1 + d1 + h1 + s1).ToString & s2.ToString)
    End Function

    ''' <summary>
    ''' Only the first match sets the code; GetClientData then reloads the name and number list from
    ''' that code.
    ''' </summary>
    Private Sub FindtelNumber(ByVal eeeR As String)
        On Error Resume Next
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where telnum = '" & Replace(eeeR, "'", "''") & "'")
        If objDataTabletemp.Rows.Count > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0)("ecode")
            GetClientData()
        End If
    End Sub

    Private Sub FindEname(ByVal eeeR As String)
        On Error Resume Next
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where ename = '" & Replace(eeeR, "'", "''") & "'")
        If objDataTabletemp.Rows.Count > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0)("ecode")
            GetClientData()
        End If
    End Sub

    Private Function GetClientName(ByVal eeeR As String) As String
        On Error Resume Next
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where telnum = '" & Replace(eeeR, "'", "''") & "'")
        If objDataTabletemp.Rows.Count > 0 Then
            Return objDataTabletemp.Rows(0)("ename")
        Else
            Return "غير مسجل"
        End If
    End Function

    ''' <summary>
    ''' A code of zero or less leaves every field unchanged; otherwise the name, number and list are
    ''' cleared and then filled from rows with etype 1 only.
    ''' </summary>
    Private Sub GetClientData()
        On Error Resume Next
        If Val(txtEcode.Text) <= 0 Then Exit Sub
        txtEname.Text = ""
        txtTelNum.Text = ""
        lstTelNums.Items.Clear()
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where etype = 1 and  ecode = " & Val(txtEcode.Text) & "")
        Dim eRe As Integer : eRe = objDataTabletemp.Rows.Count
        If eRe > 0 Then
            txtEname.Text = objDataTabletemp.Rows(0)("ename")
            objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where  etype = 1 and  ecode = " & Val(txtEcode.Text) & "")
            eRe = objDataTabletemp.Rows.Count
            If eRe > 0 Then
                For i As Integer = 0 To eRe - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(i)("telnum"))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as GetClientData but keyed on the typed name, which stays in place and fills txtEcode
    ''' from the first match.
    ''' </summary>
    Private Sub GetClientDataName()
        On Error Resume Next
        If txtEname.Text.Trim = "" Then Exit Sub
        txtTelNum.Text = ""
        lstTelNums.Items.Clear()
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where etype = 1 and  ename = '" & Replace(txtEname.Text.Trim, "'", "''") & "'")
        Dim eRe As Integer : eRe = objDataTabletemp.Rows.Count
        If eRe > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0)("ecode")
            objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where  etype = 1 and  ename = '" & Replace(txtEname.Text.Trim, "'", "''") & "'")
            eRe = objDataTabletemp.Rows.Count
            If eRe > 0 Then
                For i As Integer = 0 To eRe - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(i)("telnum"))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Errors propagate to the caller. It returns True and names the existing owner and code when
    ''' the number is already in the phonebook.
    ''' </summary>
    Private Function chkNumberFb4(ByVal eeeR As String) As Boolean
        On Error GoTo 0
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where telnum = '" & Replace(eeeR, "'", "''") & "'")
        If objDataTabletemp.Rows.Count > 0 Then
            MsgBox("الرقم موجود من قبل باسم" & objDataTabletemp.Rows(0)("ename") & " كود " & objDataTabletemp.Rows(0)("ecode"), MsgBoxStyle.Critical, "نجم المبيعات")
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the first space-separated token that is numeric, so "balance 50 units" gives 50;
    ''' empty tokens from double spaces are skipped, and 0 means that no token was numeric.
    ''' </summary>
    Function GetNumberFromString(ByVal theString As String) As Double
        Dim temp() As String = theString.Split(New [Char]() {" "c})
        For Each s As String In temp
            If IsNumeric(s) Then
                Return s
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Uses objDataBook rather than objDataTabletemp, so calling it from AddSmsRep leaves the
    ''' shared table untouched.
    ''' </summary>
    Private Function GetClientNameFromNum(ByVal EEnum As String) As String
        objDataBook = objDataSHN.QueryDatabase("SELECT ename FROM phonebook where telnum = '" & Replace(EEnum, "'", "''") & "'")
        If objDataBook.Rows.Count > 0 Then
            Return objDataBook.Rows(0)("ename")
        Else
            Return "غير مسجل"
        End If
    End Function

    ''' <summary>
    ''' "1012345678" becomes "01012345678", and "201012345678" drops its leading digit to give the
    ''' same result; only the fallback branch trims the input.
    ''' </summary>
    Private Function GetRightTelNum(ByVal EEnum As String) As String
        If EEnum.Length = 10 And EEnum(0) = "1" Then
            Return "0" & EEnum
        ElseIf EEnum.Length = 12 And EEnum(0) = "2" Then
            Return EEnum.Substring(1, 11)
        Else
            Return EEnum.Trim
        End If
    End Function

    Private Sub AddSmsRep(ByVal eeTel As String, ByVal Etime As String, ByVal smstxt As String, ByVal emony As Double, ByVal ecompe As Long, ByVal Edate As String)
        On Error Resume Next
        Dim squel As String

        ' The number is normalized before the name lookup so that it matches stored phonebook
        ' numbers.
        eeTel = GetRightTelNum(eeTel)
        Dim eClient As String : eClient = GetClientNameFromNum(eeTel)

        squel = "Insert Into incomesms "
        squel &= "(etime,edate,smstxt,emony,ecomp,sheeft,euser,ename,telnum)"
        squel &= "Values ("
        ' The etime column receives the given date and time joined as "date - time" text.
        squel &= "'" & Replace(Edate, "'", "''") & " - " & Replace(Etime, "'", "''") & "', "
        ' Today's date is written as a #MM/dd/yyyy# literal in the invariant culture, so the date
        ' order does not depend on regional settings.
        squel &= "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        squel &= "'" & Replace(smstxt, "'", "''") & "', "
        squel &= " " & CStr(emony) & " , "
        squel &= " " & CStr(ecompe) & " , "
        squel &= " " & CurrSheeft & " , "
        squel &= "'" & Replace(Usrname, "'", "''") & "' , "
        squel &= "'" & Replace(eClient, "'", "''") & "' , "
        squel &= "'" & Replace(eeTel, "'", "''") & "') "
        ' Clearing Err first makes the check below reflect only the insert; the counter label is
        ' raised only when the insert succeeds, so a label of "4" becomes 5.
        Err.Clear()
        objDataSHN.DatabaseCommand(CStr(squel))
        If Err.Number <> 0 Then Exit Sub
        lblSmsC.Text = Val(lblSmsC.Text) + 1
    End Sub
End Class
