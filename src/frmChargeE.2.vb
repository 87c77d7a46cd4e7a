' Helper routines for a charging form that works against a phonebook database and a serial GSM
' modem. Lookups read the shared objDataSHN connection into the shared objDataTabletemp table, so
' each query overwrites the previous result, and then fill the code, name and number controls. The
' record writers first normalise a phone number with GetRightTelNum, then resolve its owner's
' name, then insert a row into one of several SMS or charge tables. Status text can be mirrored to
' frmPreview. cLEARaLLSMS empties the modem's phone and SIM message stores. objDataSHN must exist,
' normally via Reset, before any query method runs.
Imports System.Data.OleDb
Imports System.Management

Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the shared database object over the file under the application's data folder; if
    ''' construction fails, the error is ignored and objDataSHN keeps its previous value.
    ''' </summary>
    Private Sub Reset()
        On Error Resume Next
        objDataSHN = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub
    Private Sub ShowSecPrev(ByVal Emony As Integer, ByVal Telnumber As String)
        ' Writes only when the preview window already has a handle, so a preview that was never
        ' shown is left untouched.
        If frmPreview.IsHandleCreated Then
            frmPreview.txtType.Text = "جملة"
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
    ''' Adds gainValue only to amounts at or below GainMonyLem; with a limit of 10 and a gain of 1,
    ''' 8 becomes 9 while 12 stays 12.
    ''' </summary>
    Private Function GetMonyVal(ByVal EEmony As Double) As Double
        If EEmony <= GainMonyLem Then
            Return EEmony + gainValue
        Else
            Return EEmony
        End If
    End Function


    ''' <summary>
    ''' Refills the name list with each distinct name of phonebook entries whose etype is 2, in
    ''' alphabetical order.
    ''' </summary>
    Private Sub LoadAllComps()
        On Error Resume Next
        txtEname.Items.Clear()
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT distinct ename FROM phonebook where etype = 2 order by ename")
        For i As Integer = 0 To (objDataTabletemp.Rows.Count - 1)
            txtEname.Items.Add(objDataTabletemp.Rows(i)("ename"))
        Next
    End Sub

    ''' <summary>
    ''' Errors are not suppressed here, so a failed query reaches the caller. The last row of the
    ''' ascending list holds the highest code, so the result is that value plus 1, or 1 for an empty
    ''' phonebook.
    ''' </summary>
    Private Function GetNextCode() As Integer
        On Error GoTo 0

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT distinct ecode FROM phonebook order by ecode")
        If objDataTabletemp.Rows.Count > 0 Then
            Return Val(objDataTabletemp.Rows(objDataTabletemp.Rows.Count - 1)("ecode")) + 1
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Adds month, day, hour and minute, then appends the seconds as digits; at month 3, day 14,
    ''' 09:30:07 the sum is 56 and the result is 567.
    ''' </summary>
    Private Function GetEidToday() As Integer
        Dim Emonth As Integer = Today.Month
        Dim Eday As Integer = Today.Day
        Dim Ehh As Integer = TimeOfDay.Hour
        Dim Emm As Integer = TimeOfDay.Minute
        Dim Ess As Integer = TimeOfDay.Second
        Return Val((Emonth + Eday + Ehh + Emm).ToString + Ess.ToString)
    End Function


    ''' <summary>
    ''' Only the first matching row sets the code. GetClientData then reloads everything for that
    ''' code but only among etype 2 rows, so a number owned by another type leaves the fields
    ''' cleared.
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

    ''' <summary>
    ''' Returns the first matching name, or a fixed placeholder text when the number is not in the
    ''' phonebook.
    ''' </summary>
    Private Function GetClientName(ByVal eeeR As String) As String
        On Error Resume Next
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where telnum = '" & Replace(eeeR, "'", "''") & "'")
        If objDataTabletemp.Rows.Count > 0 Then
            Return objDataTabletemp.Rows(0)("ename")
        End If
        Return "غير مسجل"
    End Function

    ''' <summary>
    ''' A blank, non-numeric or non-positive code returns before anything is cleared. Otherwise the
    ''' name, number and list are emptied, the name comes from the first etype 2 row with that code,
    ''' and every number of that code is listed.
    ''' </summary>
    Private Sub GetClientData()
        On Error Resume Next
        If Val(txtEcode.Text) <= 0 Then Return
        txtEname.Text = ""
        txtTelNum.Text = ""
        lstTelNums.Items.Clear()
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where etype = 2 and  ecode = " & Val(txtEcode.Text))
        Dim rwsCount As Integer = objDataTabletemp.Rows.Count
        If rwsCount > 0 Then
            txtEname.Text = objDataTabletemp.Rows(0)("ename")
            objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where  etype = 2 and  ecode = " & Val(txtEcode.Text))
            rwsCount = objDataTabletemp.Rows.Count
            If rwsCount > 0 Then
                For i As Integer = 0 To rwsCount - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(i)("telnum"))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as GetClientData keyed by the trimmed name instead, and it writes the first
    ''' matching row's code back into txtEcode.
    ''' </summary>
    Private Sub GetClientDataName()
        On Error Resume Next
        If txtEname.Text.Trim = "" Then Return
        txtTelNum.Text = ""
        lstTelNums.Items.Clear()
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where etype = 2 and  ename = '" & Replace(txtEname.Text.Trim, "'", "''") & "'")
        Dim rwsCount As Integer = objDataTabletemp.Rows.Count
        If rwsCount > 0 Then
            txtEcode.Text = objDataTabletemp.Rows(0)("ecode")
            objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM phonebook where  etype = 2 and  ename = '" & Replace(txtEname.Text.Trim, "'", "''") & "'")
            rwsCount = objDataTabletemp.Rows.Count
            If rwsCount > 0 Then
                For i As Integer = 0 To rwsCount - 1
                    lstTelNums.Items.Add(objDataTabletemp.Rows(i)("telnum"))
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' Errors propagate to the caller. A match returns True after a critical message naming the
    ''' existing owner and code, so callers can refuse to add the number again.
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
    ''' Splits on single spaces, so repeated spaces give empty words that IsNumeric rejects; for
    ''' "paid 25.5 now" the first numeric word yields 25.5, and text without one yields 0.
    ''' </summary>
    Public Function GetNumberFromString(ByVal theString As String) As Double
        Dim theWords As String() = theString.Split(" "c)
        For Each word As String In theWords
            If IsNumeric(word) Then
                Return word
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Uses objDataBook rather than the shared temporary table and has no error handler, so a query
    ''' failure reaches the caller.
    ''' </summary>
    Private Function GetClientNameFromNum(ByVal EEnum As String) As String
        objDataBook = objDataSHN.QueryDatabase("SELECT ename FROM phonebook where telnum = '" & Replace(EEnum, "'", "''") & "'")
        If objDataBook.Rows.Count > 0 Then Return objDataBook.Rows(0)("ename")
        Return "غير مسجل"
    End Function
    ''' <summary>
    ''' Ten digits starting with 1 gain a leading zero, so "1012345678" becomes "01012345678".
    ''' Twelve digits starting with 2 lose the first character, so "201012345678" also becomes
    ''' "01012345678". Any other input is only trimmed. And evaluates both sides, so an empty string
    ''' raises an error when EEnum(0) is read.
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


    ''' <summary>
    ''' Stores the sender's date and time joined as text in etime, and today's date in edate.
    ''' </summary>
    Private Sub AddSmsRep(ByVal eeTel As String, ByVal Etime As String, ByVal smstxt As String, ByVal emony As Double, ByVal ecompe As Int64, ByVal Edate As String)
        On Error Resume Next
        Dim SqlString As String
        Dim rws As Integer = 0
        eeTel = GetRightTelNum(eeTel)
        Dim EEname As String = GetClientNameFromNum(eeTel)
        SqlString = "Insert Into incomesms "
        SqlString &= "(etime,edate,smstxt,emony,ecomp,sheeft,euser,ename,telnum)"
        SqlString &= "Values ("
        SqlString &= "'" & Replace(Edate, "'", "''") & " - " & Replace(Etime, "'", "''") & "', "
        ' Access date literals are written in invariant month/day/year form so the database reads
        ' them the same way under any regional setting.
        SqlString &= "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        SqlString &= "'" & Replace(smstxt, "'", "''") & "', "
        SqlString &= " " & emony & " , "
        SqlString &= " " & ecompe & " , "
        SqlString &= " " & CurrSheeft & " , "
        SqlString &= "'" & Replace(Usrname, "'", "''") & "' , "
        SqlString &= "'" & Replace(EEname, "'", "''") & "' , "
        SqlString &= "'" & Replace(eeTel, "'", "''") & "') "
        ' Clearing Err here means the received counter below rises only when the insert itself
        ' succeeded, not when an earlier step failed.
        Err.Clear()
        objDataSHN.DatabaseCommand(SqlString)

        If Err.Number = 0 Then lblSmsC.Text = Val(lblSmsC.Text) + 1
    End Sub
    ''' <summary>
    ''' Stores the text in e2 and the company value in e1; any failure is ignored without a trace.
    ''' </summary>
    Private Sub AddUnKnownSms(ByVal smstxt As String, ByVal ecompe As Int64)
        On Error Resume Next
        Dim SqlString As String
        Dim rws As Integer = 0
        SqlString = "Insert Into UnknownSms "
        SqlString &= "(e2,e1)"
        SqlString &= "Values ("
        SqlString &= "'" & Replace(smstxt, "'", "''") & "', "
        SqlString &= " " & ecompe & " ) "
        objDataSHN.DatabaseCommand(SqlString)
    End Sub
    ''' <summary>
    ''' Same row layout as AddSmsRep but into ImpSms. Err is not cleared first, so an error from the
    ''' normalising or name lookup steps is also prepended to txtInfo.
    ''' </summary>
    Private Sub AddImpSms(ByVal eeTel As String, ByVal Etime As String, ByVal smstxt As String, ByVal emony As Double, ByVal ecompe As Int64, ByVal Edate As String)
        On Error Resume Next
        Dim SqlString As String
        Dim rws As Integer = 0
        eeTel = GetRightTelNum(eeTel)
        Dim EEname As String = GetClientNameFromNum(eeTel)
        SqlString = "Insert Into ImpSms "
        SqlString &= "(etime,edate,smstxt,emony,ecomp,sheeft,euser,ename,telnum)"
        SqlString &= "Values ("
        SqlString &= "'" & Replace(Edate, "'", "''") & " - " & Replace(Etime, "'", "''") & "', "
        SqlString &= "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        SqlString &= "'" & Replace(smstxt, "'", "''") & "', "
        SqlString &= " " & emony & " , "
        SqlString &= " " & ecompe & " , "
        SqlString &= " " & CurrSheeft & " , "
        SqlString &= "'" & Replace(Usrname, "'", "''") & "' , "
        SqlString &= "'" & Replace(EEname, "'", "''") & "' , "
        SqlString &= "'" & Replace(eeTel, "'", "''") & "') "
        objDataSHN.DatabaseCommand(SqlString)
        If Err.Number <> 0 Then txtInfo.Text = Err.Description & vbCrLf & txtInfo.Text


    End Sub
    ''' <summary>
    ''' Records a charge using the current clock time as text and today's date, with no name column.
    ''' </summary>
    Private Sub AddChrgRep(ByVal eeTel As String, ByVal smstxt As String, ByVal emony As Double, ByVal ecompe As Int64)
        On Error Resume Next
        Dim SqlString As String
        Dim rws As Integer = 0
        eeTel = GetRightTelNum(eeTel)
        Dim Etime As String = TimeOfDay.ToString
        SqlString = "Insert Into incomereps "
        SqlString &= "(etime,edate,smstxt,emony,ecomp,sheeft,euser,telnum)"
        SqlString &= "Values ("
        SqlString &= "'" & Etime & "', "
        SqlString &= "#" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, "
        SqlString &= "'" & Replace(smstxt, "'", "''") & "', "
        SqlString &= " " & emony & " , "
        SqlString &= " " & ecompe & " , "
        SqlString &= " " & CurrSheeft & " , "
        SqlString &= "'" & Replace(Usrname, "'", "''") & "' , "
        SqlString &= "'" & Replace(eeTel, "'", "''") & "') "
        objDataSHN.DatabaseCommand(SqlString)
        If Err.Number <> 0 Then txtInfo.Text = Err.Description & vbCrLf & txtInfo.Text

    End Sub

    ''' <summary>
    ''' Standard GSM AT commands: text mode, new-message indications, then delete slots 0 to 30 in
    ''' phone memory ("ME") and again in SIM memory ("SM"). The pauses let the modem answer, and
    ''' DoEvents keeps the window responsive. The whole pass takes about 9.8 seconds of sleeps.
    ''' </summary>
    Private Sub cLEARaLLSMS(ByVal EPort As System.IO.Ports.SerialPort)
        EPort.WriteLine("AT+CMGF=1" & vbCr)
        System.Threading.Thread.Sleep(100)
        txtInfo.Text = "جارى مسح الرسائل" & vbNewLine & txtInfo.Text
        Application.DoEvents()
        EPort.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        System.Threading.Thread.Sleep(100)
        Application.DoEvents()
        EPort.WriteLine("AT+CPMS=" & Chr(34) & "ME" & Chr(34) & vbCr)
        System.Threading.Thread.Sleep(150)
        Application.DoEvents()

        For i As Integer = 0 To 30
            EPort.WriteLine("AT+CMGD=" & i.ToString & vbCr)
            System.Threading.Thread.Sleep(150)
            Application.DoEvents()
        Next
        EPort.WriteLine("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & vbCr)
        System.Threading.Thread.Sleep(150)
        For i As Integer = 0 To 30
            EPort.WriteLine("AT+CMGD=" & i.ToString & vbCr)
            System.Threading.Thread.Sleep(150)
            Application.DoEvents()
        Next
        ' Discards the modem replies buffered during the deletes so later reads do not see them.
        EPort.ReadExisting()
    End Sub

End Class
