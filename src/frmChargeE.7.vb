' Moves phone top-up requests between database tables and shows them in two grids. chargethisRow
' finds a queued row in okconfnums by phone number and checks the operator's line on the form. It
' then removes the row, charges it through ChargeTONumber, logs it to chargedone or FaultDone, and
' updates the counters and balance labels. The three transfer methods each copy one row, chosen by
' kid, into another table, and insert the copy before deleting the source. The grid loaders
' rebuild display tables from okconfnums and from today's FaultDone rows. Every method reuses the
' form-level objDataTabletemp, so each query replaces the previous result.
Option Explicit On
Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Charges one queued request. eePass is the phone number as text, matched against
    ''' okconfnums.etel with quotes doubled. When several rows share that number, only the first
    ''' returned row is used, but the later delete also filters by its KID. It exits silently when
    ''' no row matches or when the operator's checkbox is unchecked. Other blocked cases show a
    ''' critical message and leave the row in the queue.
    ''' </summary>
    Private Sub chargethisRow(ByVal eePass As String)
        Dim ecode As String
        Dim ename As String
        Dim etel As String
        Dim emony As String
        Dim etime As String
        Dim edate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim OperatorTel As String
        Dim emonyval As String
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM okconfnums where etel = '" & Replace(eePass, "'", "''") & "'")
        If objDataTabletemp.Rows.Count = 0 Then
            Exit Sub
        End If
        ' All fields are copied into locals here, because objDataTabletemp is shared and the calls
        ' below may overwrite it.
        ecode = objDataTabletemp.Rows(0).Item("ecode")
        ename = objDataTabletemp.Rows(0).Item("ename")
        etel = objDataTabletemp.Rows(0).Item("etel")
        emony = objDataTabletemp.Rows(0).Item("emony")
        etime = objDataTabletemp.Rows(0).Item("etime")
        edate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")
        OperatorTel = ""
        lblCSNum.Text = etel
        lblCSMony.Text = emony
        ' Cleared before charging so the rsms column of a failure row cannot carry text left over
        ' from an earlier row.
        lblInfoRet.Text = ""
        Dim rslt As String
        ' Each operator code selects its own checkbox, line label and message. A Kcode outside 1
        ' to 3 leaves OperatorTel empty and ends in the modem message below.
        If Val(Kcode) = 1 Then
            If Not chkM.Checked Then Exit Sub
            ' A label with fewer than two non-blank characters means that line is not connected.
            ' Text of exactly two characters passes this test but fails the "> 2" test below, so
            ' "ab" still stops the charge with the modem message.
            If (lblM.Text.Trim.Length < 2) Then
                MsgBox("توجد مشكلة فى اتصال شريحة موبينيل وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                Exit Sub
            End If
            OperatorTel = lblM.Text

        End If
        If Val(Kcode) = 2 Then
            If Not chkV.Checked Then Exit Sub
            If (lblV.Text.Trim.Length < 2) Then
                MsgBox("توجد مشكلة فى اتصال شريحة فودافون وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                Exit Sub
            End If
            OperatorTel = lblV.Text

        End If
        If Val(Kcode) = 3 Then
            If Not chkE.Checked Then Exit Sub
            If (lblE.Text.Trim.Length < 2) Then
                MsgBox("توجد مشكلة فى اتصال شريحة اتصالات وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                Exit Sub
            End If
            ' Only operator 3 checks the balance before charging. With lblBalanceE "100" and emony
            ' "30" the result is 70 and the charge goes ahead; with emony "120" it is -20 and the
            ' charge is refused.
            If (Val(lblBalanceE.Text) - Val(emony)) < 0 Then
                MsgBox("توجد مشكلة فى رصيد شريحة اتصالات وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                Exit Sub
            End If
            OperatorTel = lblE.Text

        End If
        If OperatorTel.Trim.Length > 2 Then
            ' The queue row is deleted before the charge is attempted, so a failed charge does not
            ' stay in okconfnums. ReturnToConfirmed can put it back from FaultDone.
            objDataSHN.DatabaseCommand("Delete From okconfnums WHERE etel = '" & Replace(eePass, "'", "''") & "' And kid = " & Val(KID))
            ' emony is passed as text to a Double parameter and converted implicitly, while etype
            ' goes through Val. AddChrgRep runs whether the charge succeeds or not.
            rslt = ChargeTONumber(Kcode, etel, emony, Val(etype))
            AddChrgRep(etel, ename, Val(emony), Val(Kcode))
        Else
            MsgBox("توجد مشكلة فى اتصال المودم وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If
        ' Failure is detected by the substring "ERROR" anywhere in the result, which also covers
        ' the literal "ERROR" that ChargeTONumber returns for an unknown operator.
        If rslt.Contains("ERROR") Then
            If Val(etype) = 1 Then
                ' New messages are put before the existing text, so the newest result is on the
                ' first line of txtInfo.
                txtInfo.Text = "حدث خطء عند شحن  " & emony & "على رقم " & etel & vbCrLf & txtInfo.Text
            Else
                txtInfo.Text = "حدث خطء عند تحويل  " & emony & "على رقم " & etel & vbCrLf & txtInfo.Text
            End If
            ' The label's text serves as the failure counter: Val reads it, and the incremented
            ' number is written back.
            lblC01E.Text = Val(lblC01E.Text) + 1
            ' The failure row keeps every queue field, including KID, so ReturnToConfirmed can
            ' find it later. It adds the current time and date, shift and user, and the operator
            ' reply from lblInfoRet. Dates are written as #MM/dd/yyyy# with the invariant culture,
            ' so the literal does not depend on the machine's regional settings.
            objDataSHN.DatabaseCommand("Insert Into FaultDone (ecode,ename,etel,emony,etime,edate,Kcode,enum,rtime,rdate,etype,emonyval,rsms,sheeft,euser,KID) Values ('" & Replace(ecode, "'", "''") & "', '" & Replace(ename, "'", "''") & "', '" & Replace(etel, "'", "''") & "',  " & Val(emony) & " , '" & Replace(etime, "'", "''") & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & Replace(Kcode, "'", "''") & "', '" & Replace([enum], "'", "''") & "', '" & TimeOfDay & "', #" & System.DateTime.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,  " & Val(etype) & " ,  " & Val(emonyval) & " ,  '" & Replace(lblInfoRet.Text, "'", "''") & "' ,  " & CurrSheeft & " ,  '" & Replace(Usrname, "'", "''") & "' ,  " & Val(KID) & ")")
            ' Lets the form repaint the updated text and counter before the next database call.
            Application.DoEvents()

        Else
            lblC01.Text = Val(lblC01.Text) + 1
            If Val(etype) = 1 Then
                txtInfo.Text = "تم شحن  مبلغ " & emony & "على رقم " & etel & "قطاعى بنجاح " & vbCrLf & txtInfo.Text
            Else
                txtInfo.Text = "تم تحويل  مبلغ " & emony & "على رقم " & etel & "جملة بنجاح" & vbCrLf & txtInfo.Text
            End If
            Application.DoEvents()
            ' Unlike the FaultDone row, this one has no rsms.
            objDataSHN.DatabaseCommand("Insert Into chargedone (ecode,ename,etel,emony,etime,edate,Kcode,enum,rtime,rdate,etype,emonyval,sheeft,euser,KID) Values ('" & Replace(ecode, "'", "''") & "', '" & Replace(ename, "'", "''") & "', '" & Replace(etel, "'", "''") & "',  " & Val(emony) & " , '" & Replace(etime, "'", "''") & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & Replace(Kcode, "'", "''") & "', '" & Replace([enum], "'", "''") & "', '" & TimeOfDay & "', #" & System.DateTime.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,  " & Val(etype) & " ,  " & Val(emonyval) & " ,  " & CurrSheeft & " ,  '" & Replace(Usrname, "'", "''") & "' ,  " & Val(KID) & ")")
            Application.DoEvents()
            ' Only after a successful charge is the amount taken off that operator's balance
            ' label. For example, "500" minus emony "50" shows 450.
            If Val(Kcode) = 1 Then
                lblBalanceM.Text = Val(lblBalanceM.Text) - Val(emony)
            ElseIf Val(Kcode) = 2 Then
                lblBalanceV.Text = Val(lblBalanceV.Text) - Val(emony)
            ElseIf Val(Kcode) = 3 Then
                lblBalanceE.Text = Val(lblBalanceE.Text) - Val(emony)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends a charge to one of six routines, chosen by operator code and operation type.
    ''' OperatorEt is compared as text, so it must be exactly "1", "2" or "3"; a code such as "01"
    ''' passes Val in chargethisRow but reaches the ERROR branch here. An etype of 1 picks the
    ''' Sectorial routine, and any other value picks the wholesale one.
    ''' </summary>
    Private Function ChargeTONumber(ByVal OperatorEt As String, ByVal Enumber As String, ByVal emony As Double, ByVal etype As Integer) As String

        If OperatorEt = "1" Then
            If etype = 1 Then
                ChargeTONumber = chargeToMobinilSectorial(Enumber, emony)
            Else
                ChargeTONumber = chargeToMobinilwholesale(Enumber, emony)
            End If


        ElseIf OperatorEt = "2" Then
            If etype = 1 Then
                ChargeTONumber = chargeThisVodaSectorial(Enumber, emony)
            Else
                ChargeTONumber = chargeThisVodaWholesale(Enumber, emony)
            End If

        ElseIf OperatorEt = "3" Then
            If etype = 1 Then
                ChargeTONumber = chargeThisEtislatSectorial(Enumber, emony)
            Else
                ChargeTONumber = chargeThisEtislatwholesale(Enumber, emony)
            End If

        Else

            ' Returning "ERROR" makes chargethisRow record the row as a failure instead of raising
            ' an exception.
            ChargeTONumber = "ERROR"
        End If
    End Function
    ''' <summary>
    ''' Takes a failed charge out of FaultDone, chosen by kid. An eflages value of 1 re-queues it in
    ''' okconfnums with its original KID. Any other value archives it in wantednumsDel, without
    ''' shift or user and without KID. Nothing happens when no row has that kid.
    ''' </summary>
    Private Sub ReturnToConfirmed(ByVal eePass As Double, ByVal eflages As Integer)
        Dim ecode As String
        Dim ename As String
        Dim etel As String
        Dim emony As String
        Dim etime As String
        Dim edate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM FaultDone where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then
            Exit Sub
        End If
        ecode = objDataTabletemp.Rows(0).Item("ecode")
        ename = objDataTabletemp.Rows(0).Item("ename")
        etel = objDataTabletemp.Rows(0).Item("etel")
        emony = objDataTabletemp.Rows(0).Item("emony")
        etime = objDataTabletemp.Rows(0).Item("etime")
        edate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")
        If eflages = 1 Then 'return it confirmed to return errors
            ' The time and result fields (rtime, rdate, rsms, sheeft, euser) are not copied, so a
            ' re-queued row has the same shape as a freshly confirmed one.
            objDataSHN.DatabaseCommand("Insert Into okconfnums (ecode,ename,etel,emony,etime,edate,Kcode,enum,etype,emonyval,KID) Values ('" & Replace(ecode, "'", "''") & "', '" & Replace(ename, "'", "''") & "', '" & Replace(etel, "'", "''") & "',  " & Val(emony) & " , '" & Replace(etime, "'", "''") & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & Replace(Kcode, "'", "''") & "', '" & Replace([enum], "'", "''") & "',  " & Val(etype) & " ,  " & Val(emonyval) & " ,  " & Val(KID) & ")")
        Else 'used to delete it not return to confirmed
            objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,etype) Values ('" & Replace(ecode, "'", "''") & "', '" & Replace(ename, "'", "''") & "', '" & Replace(etel, "'", "''") & "',  " & Val(emony) & " , '" & Replace(etime, "'", "''") & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & Replace(Kcode, "'", "''") & "', '" & Replace([enum], "'", "''") & "',  " & Val(emonyval) & " ,  " & Val(etype) & ")")
        End If

        ' The delete uses kid only. If several FaultDone rows share a kid, only the first was
        ' copied above, but all of them are removed here.
        objDataSHN.DatabaseCommand("Delete From FaultDone WHERE kid = " & eePass)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Removes a confirmed request from okconfnums, chosen by kid. An Eflags value of 1 sends it
    ''' back to wantednums. Any other value archives it in wantednumsDel with the current shift and
    ''' user. KID is not carried over in either case.
    ''' </summary>
    Private Sub DelconfirmedNum(ByVal eePass As Double, ByVal Eflags As Integer)
        Dim ecode As String
        Dim ename As String
        Dim etel As String
        Dim emony As String
        Dim etime As String
        Dim edate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM okconfnums where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then
            Exit Sub
        End If
        ecode = objDataTabletemp.Rows(0).Item("ecode")
        ename = objDataTabletemp.Rows(0).Item("ename")
        etel = objDataTabletemp.Rows(0).Item("etel")
        emony = objDataTabletemp.Rows(0).Item("emony")
        etime = objDataTabletemp.Rows(0).Item("etime")
        edate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")
        If Eflags = 1 Then
            objDataSHN.DatabaseCommand("Insert Into wantednums (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,etype) Values ('" & Replace(ecode, "'", "''") & "', '" & Replace(ename, "'", "''") & "', '" & Replace(etel, "'", "''") & "',  " & Val(emony) & " , '" & Replace(etime, "'", "''") & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & Replace(Kcode, "'", "''") & "', '" & Replace([enum], "'", "''") & "',  " & Val(emonyval) & " ,  " & Val(etype) & ")")
        Else
            objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,sheeft,euser,etype) Values ('" & Replace(ecode, "'", "''") & "', '" & Replace(ename, "'", "''") & "', '" & Replace(etel, "'", "''") & "',  " & Val(emony) & " , '" & Replace(etime, "'", "''") & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & Replace(Kcode, "'", "''") & "', '" & Replace([enum], "'", "''") & "',  " & Val(emonyval) & " ,  " & CurrSheeft & " ,  '" & Replace(Usrname, "'", "''") & "' ,  " & Val(etype) & ")")
        End If

        ' The delete runs after the insert, so a failed insert still leaves the row in okconfnums.
        objDataSHN.DatabaseCommand("Delete From okconfnums WHERE kid = " & eePass)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Archives a row from wantednums, chosen by kid, into wantednumsDel with the current shift and
    ''' user, then deletes it from wantednums. Nothing happens when no row has that kid.
    ''' </summary>
    Private Sub DelNum(ByVal eePass As Double)
        Dim ecode As String
        Dim ename As String
        Dim etel As String
        Dim emony As String
        Dim etime As String
        Dim edate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM wantednums where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then
            Exit Sub
        End If
        ecode = objDataTabletemp.Rows(0).Item("ecode")
        ename = objDataTabletemp.Rows(0).Item("ename")
        etel = objDataTabletemp.Rows(0).Item("etel")
        emony = objDataTabletemp.Rows(0).Item("emony")
        etime = objDataTabletemp.Rows(0).Item("etime")
        edate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")

        objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,sheeft,euser,etype) Values ('" & Replace(ecode, "'", "''") & "', '" & Replace(ename, "'", "''") & "', '" & Replace(etel, "'", "''") & "',  " & Val(emony) & " , '" & Replace(etime, "'", "''") & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & Replace(Kcode, "'", "''") & "', '" & Replace([enum], "'", "''") & "',  " & Val(emonyval) & " ,  " & CurrSheeft & " ,  '" & Replace(Usrname, "'", "''") & "' ,  " & Val(etype) & ")")

        objDataSHN.DatabaseCommand("Delete From wantednums WHERE kid = " & eePass)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Rebuilds the ConfNums grid from every okconfnums row. The rows go into a fresh unbound
    ''' DataTable with ten columns. Only the amount column is typed Double, so it sorts numerically;
    ''' the rest hold text.
    ''' </summary>
    Private Sub GetConfirmedNumbers()

        Dim objDataTableTemp2 As New DataTable("temp")
        objDataTableTemp2.Columns.Add("الرقم")
        objDataTableTemp2.Columns.Add("المبلغ", GetType(Double))
        objDataTableTemp2.Columns.Add("الاسم")
        objDataTableTemp2.Columns.Add("الشركة")
        objDataTableTemp2.Columns.Add("العملية")
        objDataTableTemp2.Columns.Add("الوقت")
        objDataTableTemp2.Columns.Add("التاريخ")
        objDataTableTemp2.Columns.Add("رقم الفاتورة")
        objDataTableTemp2.Columns.Add("مسلسل")
        objDataTableTemp2.Columns.Add("الكود")
        Dim drNew As DataRow

        ' There is no date filter, so every queued request is shown, whatever the date.
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT  * FROM okconfnums ")
        If objDataTabletemp.Rows.Count > 0 Then
            For ij = 0 To objDataTabletemp.Rows.Count - 1
                drNew = objDataTableTemp2.NewRow()
                drNew.Item(0) = objDataTabletemp.Rows(ij).Item("etel")
                drNew.Item(1) = objDataTabletemp.Rows(ij).Item("emony")
                drNew.Item(2) = objDataTabletemp.Rows(ij).Item("ename")
                ' Operator codes other than 1 to 3 leave the company cell empty, and the coloring
                ' loop below then leaves that row uncolored.
                If Val(objDataTabletemp.Rows(ij).Item("kcode")) = 1 Then
                    drNew.Item(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(ij).Item("kcode")) = 2 Then
                    drNew.Item(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(ij).Item("kcode")) = 3 Then
                    drNew.Item(3) = "اتصالات"

                End If
                ' Only etype 2 is labeled wholesale; every other value, including 1, gets the
                ' retail label.
                If objDataTabletemp.Rows(ij).Item("etype") = 2 Then
                    drNew.Item(4) = "جملة"
                Else
                    drNew.Item(4) = "قطاعى"

                End If
                drNew.Item(5) = objDataTabletemp.Rows(ij).Item("etime")
                ' Dates are shown as year/month/day, for example 2024/03/05.
                drNew.Item(6) = Format(objDataTabletemp.Rows(ij).Item("edate"), "yyyy/MM/dd")
                drNew.Item(7) = objDataTabletemp.Rows(ij).Item("enum")
                ' Column 8 holds KID, the key that DelconfirmedNum and the other kid-based methods
                ' expect.
                drNew.Item(8) = objDataTabletemp.Rows(ij).Item("KID")
                drNew.Item(9) = objDataTabletemp.Rows(ij).Item("ecode")
                objDataTableTemp2.Rows.Add(drNew)
                drNew = Nothing
            Next
        End If
        ConfNums.DataSource = objDataTableTemp2
        ' Widths are set by position, so the order of the Columns.Add calls above decides which
        ' column gets which width.
        ConfNums.Columns(0).Width = 180
        ConfNums.Columns(1).Width = 70
        ConfNums.Columns(2).Width = 150
        ConfNums.Columns(3).Width = 100
        ConfNums.Columns(4).Width = 80
        ConfNums.Columns(5).Width = 120
        ConfNums.Columns(6).Width = 120
        ConfNums.Columns(7).Width = 100
        ConfNums.Columns(8).Width = 80
        ConfNums.Columns(9).Width = 80
        ' Colors are chosen by matching the label text placed in columns 3 and 4 above, so those
        ' labels and these comparisons must stay the same. The text color shows the operator, and
        ' the pale background marks retail rows.
        For i = 0 To ConfNums.RowCount - 1
            If ConfNums(3, i).Value = "موبينيل" Then
                For j = 0 To 9
                    ConfNums(j, i).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf ConfNums(3, i).Value = "فودافون" Then
                For j = 0 To 9
                    ConfNums(j, i).Style.ForeColor = Color.Red
                Next
            ElseIf ConfNums(3, i).Value = "اتصالات" Then
                For j = 0 To 9
                    ConfNums(j, i).Style.ForeColor = Color.DarkGreen
                Next
            End If
            If ConfNums(4, i).Value = "قطاعى" Then
                For j = 0 To 9
                    ConfNums(j, i).Style.BackColor = Color.PaleGoldenrod
                Next

            End If

        Next
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same layout as GetConfirmedNumbers, but built from FaultDone. Column 9 holds the stored
    ''' operator reply instead of ecode.
    ''' </summary>
    Private Sub GetFaultNumbers()

        Dim objDataTableTemp2 As New DataTable("temp")
        objDataTableTemp2.Columns.Add("الرقم")
        objDataTableTemp2.Columns.Add("المبلغ", GetType(Double))
        objDataTableTemp2.Columns.Add("الاسم")
        objDataTableTemp2.Columns.Add("الشركة")
        objDataTableTemp2.Columns.Add("العملية")
        objDataTableTemp2.Columns.Add("الوقت")
        objDataTableTemp2.Columns.Add("التاريخ")
        objDataTableTemp2.Columns.Add("رقم الفاتورة")
        objDataTableTemp2.Columns.Add("مسلسل")
        objDataTableTemp2.Columns.Add("رد الشركة")
        Dim drNew As DataRow

        ' Only failures whose edate is today are listed, with today written as an invariant
        ' #MM/dd/yyyy# literal. Failures from earlier days stay in FaultDone but are not shown.
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT  * FROM FaultDone where edate = #" & System.DateTime.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#")
        If objDataTabletemp.Rows.Count > 0 Then
            For ij = 0 To objDataTabletemp.Rows.Count - 1
                drNew = objDataTableTemp2.NewRow()
                drNew.Item(0) = objDataTabletemp.Rows(ij).Item("etel")
                drNew.Item(1) = objDataTabletemp.Rows(ij).Item("emony")
                drNew.Item(2) = objDataTabletemp.Rows(ij).Item("ename")
                If Val(objDataTabletemp.Rows(ij).Item("kcode")) = 1 Then
                    drNew.Item(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(ij).Item("kcode")) = 2 Then
                    drNew.Item(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(ij).Item("kcode")) = 3 Then
                    drNew.Item(3) = "اتصالات"

                End If
                If objDataTabletemp.Rows(ij).Item("etype") = 2 Then
                    drNew.Item(4) = "جملة"
                Else
                    drNew.Item(4) = "قطاعى"

                End If
                drNew.Item(5) = objDataTabletemp.Rows(ij).Item("etime")
                drNew.Item(6) = Format(objDataTabletemp.Rows(ij).Item("edate"), "yyyy/MM/dd")
                drNew.Item(7) = objDataTabletemp.Rows(ij).Item("enum")
                drNew.Item(8) = objDataTabletemp.Rows(ij).Item("KID")
                drNew.Item(9) = objDataTabletemp.Rows(ij).Item("rsms")
                objDataTableTemp2.Rows.Add(drNew)
                drNew = Nothing
            Next
        End If
        ErrorNums.DataSource = objDataTableTemp2
        ErrorNums.Columns(0).Width = 180
        ErrorNums.Columns(1).Width = 70
        ErrorNums.Columns(2).Width = 150
        ErrorNums.Columns(3).Width = 100
        ErrorNums.Columns(4).Width = 80
        ErrorNums.Columns(5).Width = 120
        ErrorNums.Columns(6).Width = 120
        ErrorNums.Columns(7).Width = 100
        ErrorNums.Columns(8).Width = 80
        ' The reply column is made wider than the others because it holds free text from the
        ' operator.
        ErrorNums.Columns(9).Width = 250
        For i = 0 To ErrorNums.RowCount - 1
            If ErrorNums(3, i).Value = "موبينيل" Then
                For j = 0 To 9
                    ErrorNums(j, i).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf ErrorNums(3, i).Value = "فودافون" Then
                For j = 0 To 9
                    ErrorNums(j, i).Style.ForeColor = Color.Red
                Next
            ElseIf ErrorNums(3, i).Value = "اتصالات" Then
                For j = 0 To 9
                    ErrorNums(j, i).Style.ForeColor = Color.DarkGreen
                Next
            End If
            If ErrorNums(4, i).Value = "قطاعى" Then
                For j = 0 To 9
                    ErrorNums(j, i).Style.BackColor = Color.PaleGoldenrod
                Next

            End If

        Next
        Application.DoEvents()
    End Sub
End Class
