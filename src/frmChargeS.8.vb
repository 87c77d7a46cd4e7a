' Moves charge requests between the tables that track them and shows them in two grids.
' chargethisRow reads one queued request from okconfnums by phone number, checks that its line is
' enabled and connected (and, for code 3, funded), deletes it from the queue, sends it through
' ChargeTONumber, and then files it in chargedone or FaultDone depending on whether the reply
' contains "ERROR". ReturnToConfirmed, DelconfirmedNum and DelNum each read one row by KID, insert
' a copy into another table and then delete the source, so every move is an insert followed by a
' delete. GetConfirmedNumbers and GetFaultNumbers rebuild grid tables from okconfnums and from
' today's FaultDone rows, coloring each row by operator code and type. Every query here replaces
' the shared objDataTabletemp, so a caller cannot rely on its contents after calling any of these
' methods.
Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region "Procedure"

#Region "Charge procedure"

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' SQL literal, for example ab'c
    ''' becomes ab''c. A Nothing value becomes the empty string, so it is written as ''.
    ''' </summary>
    Private Shared Function QuoteSql(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' eePass is matched against etel, not KID, so when several queued rows share a number only the
    ''' first row returned is charged. Any exit before the delete leaves the request in okconfnums
    ''' to be tried again.
    ''' </summary>
    Private Sub chargethisRow(ByVal eePass As String)

        ' Each column is converted to String when assigned below, so the row must hold a value in
        ' every column that is read.
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM okconfnums where etel = '" & QuoteSql(eePass) & "'")
        If objDataTabletemp.Rows.Count = 0 Then Return
        Dim ecode, ename, etel, emony, etime, edate, Kcode, [enum], etype, KID, emonyval, lbl As String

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
        lbl = ""

        lblCSNum.Text = etel
        lblCSMony.Text = emony
        lblInfoRet.Text = ""


        ' Codes 1, 2 and 3 each need their checkbox ticked and their modem label to hold at least
        ' two non-space characters. A code outside 1 to 3 skips all three blocks, leaves lbl
        ' empty, and ends at the modem message further down.
        If Val(Kcode) = 1 Then

            ' An unticked line exits silently, with no message, and the request stays queued.
            If chkM.Checked = False Then Exit Sub
            If lblM.Text.Trim.Length < 2 Then
                MsgBox("توجد مشكلة فى اتصال شريحة موبينيل وبذلك لم يتم الشحن ", vbCritical, "برنامج الشحن")
                Exit Sub
            End If
            lbl = lblM.Text

        End If

        If Val(Kcode) = 2 Then

            If chkV.Checked = False Then Exit Sub
            If lblV.Text.Trim.Length < 2 Then
                MsgBox("توجد مشكلة فى اتصال شريحة فودافون وبذلك لم يتم الشحن ", vbCritical, "برنامج الشحن")
                Exit Sub
            End If
            lbl = lblV.Text

        End If

        If Val(Kcode) = 3 Then
            If chkE.Checked = False Then Exit Sub

            If lblE.Text.Trim.Length < 2 Then
                MsgBox("توجد مشكلة فى اتصال شريحة اتصالات وبذلك لم يتم الشحن ", vbCritical, "برنامج الشحن")
                Exit Sub
            End If
            ' Only code 3 checks the balance before charging. With a balance label of 50 and emony
            ' 60 the result is -10 and the charge is refused; with 60 and 60 the result is 0 and
            ' the charge goes ahead.
            If Val(lblBalanceE.Text) - Val(emony) < 0 Then
                MsgBox("توجد مشكلة فى رصيد شريحة اتصالات وبذلك لم يتم الشحن ", vbCritical, "برنامج الشحن")
                Exit Sub
            End If
            lbl = lblE.Text
        End If

        Dim Rets As String

        ' This test needs more than two trimmed characters, but the checks above reject only fewer
        ' than two. A label of exactly two characters therefore passes those checks and still ends
        ' at the modem message here.
        If lbl.Trim.Length > 2 Then
            ' The delete comes before the modem call, so the request leaves the queue whatever the
            ' outcome. A failure survives only as the FaultDone row written below. The delete
            ' matches on the number and KID of the row read.
            objDataSHN.DatabaseCommand("Delete From okconfnums WHERE etel = '" & QuoteSql(eePass) & "' And kid = " & Val(KID))
            ' An etype of 1 selects the sectorial routine and any other value selects the
            ' wholesale one. Kcode is passed on as the original string.
            Rets = ChargeTONumber(Kcode, etel, emony, CInt(Val(etype)))
            ' AddChrgRep runs before Rets is examined, so it records the attempt whether it
            ' succeeds or fails.
            AddChrgRep(etel, ename, Val(emony), CLng(Val(Kcode)))
        Else
            MsgBox("توجد مشكلة فى اتصال المودم وبذلك لم يتم الشحن ", vbCritical, "برنامج الشحن")
            Exit Sub
        End If

        ' Success depends only on whether the reply contains the substring "ERROR", matched
        ' case-sensitively. Rets is always assigned at this point, because the Else branch above
        ' exits.
        If Rets.Contains("ERROR") Then

            ''''''''error did't chargedf
            If Val(etype) = 1 Then
                ' The new message is placed before the existing text, so the newest entry is shown
                ' first.
                txtInfo.Text = "حدث خطء عند شحن  " & emony & "على رقم " & etel & vbCrLf & txtInfo.Text
            Else
                txtInfo.Text = "حدث خطء عند تحويل  " & emony & "على رقم " & etel & vbCrLf & txtInfo.Text
            End If
            ' The failure counter is kept in the label text; Val reads a non-numeric label as 0,
            ' so the count restarts at 1.
            lblC01E.Text = Val(lblC01E.Text) + 1
            ' The fault row keeps the request's original fields and adds the time and date of this
            ' attempt, rsms, shift and user. rsms is whatever lblInfoRet holds after the charge
            ' call, since the label was cleared at the start. Dates are written as #MM/dd/yyyy#
            ' with the invariant culture, so the literal does not depend on regional settings.
            objDataSHN.DatabaseCommand("Insert Into FaultDone (ecode,ename,etel,emony,etime,edate,Kcode,enum,rtime,rdate,etype,emonyval,rsms,sheeft,euser,KID) Values ('" & QuoteSql(ecode) & "', '" & QuoteSql(ename) & "', '" & QuoteSql(etel) & "',  " & Val(emony) & " , '" & QuoteSql(etime) & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & QuoteSql(Kcode) & "', '" & QuoteSql([enum]) & "', '" & TimeOfDay & "', #" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,  " & Val(etype) & " ,  " & Val(emonyval) & " ,  '" & QuoteSql(lblInfoRet.Text) & "' ,  " & publicdic.CurrSheeft & " ,  '" & QuoteSql(publicdic.Usrname) & "' ,  " & Val(KID) & ")")
            Application.DoEvents()

        Else
            ''''''''''done charged
            lblC01.Text = Val(lblC01.Text) + 1
            If Val(etype) = 1 Then
                txtInfo.Text = "تم شحن  مبلغ " & emony & "على رقم " & etel & "قطاعى بنجاح " & vbCrLf & txtInfo.Text
            Else
                txtInfo.Text = "تم تحويل  مبلغ " & emony & "على رقم " & etel & "جملة بنجاح" & vbCrLf & txtInfo.Text
            End If
            Application.DoEvents()
            ' chargedone has the same columns as the FaultDone insert except rsms.
            objDataSHN.DatabaseCommand("Insert Into chargedone (ecode,ename,etel,emony,etime,edate,Kcode,enum,rtime,rdate,etype,emonyval,sheeft,euser,KID) Values ('" & QuoteSql(ecode) & "', '" & QuoteSql(ename) & "', '" & QuoteSql(etel) & "',  " & Val(emony) & " , '" & QuoteSql(etime) & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & QuoteSql(Kcode) & "', '" & QuoteSql([enum]) & "', '" & TimeOfDay & "', #" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,  " & Val(etype) & " ,  " & Val(emonyval) & " ,  " & publicdic.CurrSheeft & " ,  '" & QuoteSql(publicdic.Usrname) & "' ,  " & Val(KID) & ")")
            Application.DoEvents()

            ' The balance labels go down only on success. For example, 100 minus an emony of 25
            ' leaves 75. The code-3 check above reads this running figure from lblBalanceE.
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
    ''' Dispatches on the operator code, compared as a string, and on etype, and returns the reply
    ''' of the chosen routine. Any code other than "1", "2" or "3" returns "ERROR" without calling a
    ''' routine, so chargethisRow files it as a fault. A code of "01" also lands here, even though
    ''' Val reads it as 1.
    ''' </summary>
    Private Function ChargeTONumber(ByVal OperatorEt As String, ByVal Enumber As String, ByVal emony As Double, ByVal etype As Integer) As String

        lblCSNum.Text = Enumber
        lblCSMony.Text = emony
        ' Lets the labels repaint before the routine is called and blocks the form.
        Application.DoEvents()

        If OperatorEt = "1" Then

            If etype = 1 Then
                Return chargeToMobinilSectorial(Enumber, emony)
            Else
                Return chargeToMobinilwholesale(Enumber, emony)
            End If

        ElseIf OperatorEt = "2" Then

            If etype = 1 Then
                Return chargeThisVodaSectorial(Enumber, emony)
            Else
                Return chargeThisVodaWholesale(Enumber, emony)
            End If

        ElseIf OperatorEt = "3" Then

            If etype = 1 Then
                Return chargeThisEtislatSectorial(Enumber, emony)
            Else
                Return chargeThisEtislatwholesale(Enumber, emony)
            End If

        Else
            Return "ERROR"
        End If

    End Function

    ''' <summary>
    ''' Takes a failed request back out of FaultDone. An eflages of 1 requeues it in okconfnums with
    ''' its KID and etype kept; any other value archives it in wantednumsDel, which stores no KID,
    ''' shift or user. Only the first matching row is copied, but the delete removes every FaultDone
    ''' row with that KID.
    ''' </summary>
    Private Sub ReturnToConfirmed(ByVal eePass As Double, ByVal eflages As Integer)

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM FaultDone where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then Return
        Dim ecode, ename, etel, emony, etime, edate, Kcode, [enum], etype, KID, emonyval As String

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

        If eflages = 1 Then
            objDataSHN.DatabaseCommand("Insert Into okconfnums (ecode,ename,etel,emony,etime,edate,Kcode,enum,etype,emonyval,KID) Values ('" & QuoteSql(ecode) & "', '" & QuoteSql(ename) & "', '" & QuoteSql(etel) & "',  " & Val(emony) & " , '" & QuoteSql(etime) & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & QuoteSql(Kcode) & "', '" & QuoteSql([enum]) & "',  " & Val(etype) & " ,  " & Val(emonyval) & " ,  " & Val(KID) & ")")
        Else
            objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,etype) Values ('" & QuoteSql(ecode) & "', '" & QuoteSql(ename) & "', '" & QuoteSql(etel) & "',  " & Val(emony) & " , '" & QuoteSql(etime) & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & QuoteSql(Kcode) & "', '" & QuoteSql([enum]) & "',  " & Val(emonyval) & " ,  " & Val(etype) & ")")
        End If
        objDataSHN.DatabaseCommand("Delete From FaultDone WHERE kid = " & eePass)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Takes a queued request out of okconfnums. An Eflags of 1 returns it to wantednums without
    ''' its KID; any other value archives it in wantednumsDel together with the current shift and
    ''' user. As above, only the first matching row is copied, but the delete removes every row with
    ''' that kid.
    ''' </summary>
    Private Sub DelconfirmedNum(ByVal eePass As Double, ByVal Eflags As Integer)

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM okconfnums where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then Return
        Dim ecode, ename, etel, emony, etime, edate, Kcode, [enum], etype, KID, emonyval As String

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
            objDataSHN.DatabaseCommand("Insert Into wantednums (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,etype) Values ('" & QuoteSql(ecode) & "', '" & QuoteSql(ename) & "', '" & QuoteSql(etel) & "',  " & Val(emony) & " , '" & QuoteSql(etime) & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & QuoteSql(Kcode) & "', '" & QuoteSql([enum]) & "',  " & Val(emonyval) & " ,  " & Val(etype) & ")")
        Else
            objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,sheeft,euser,etype) Values ('" & QuoteSql(ecode) & "', '" & QuoteSql(ename) & "', '" & QuoteSql(etel) & "',  " & Val(emony) & " , '" & QuoteSql(etime) & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & QuoteSql(Kcode) & "', '" & QuoteSql([enum]) & "',  " & Val(emonyval) & " ,  " & publicdic.CurrSheeft & " ,  '" & QuoteSql(publicdic.Usrname) & "' ,  " & Val(etype) & ")")
        End If
        objDataSHN.DatabaseCommand("Delete From okconfnums WHERE kid = " & eePass)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Always archives a wantednums row into wantednumsDel with the current shift and user, then
    ''' deletes every wantednums row with that kid.
    ''' </summary>
    Private Sub DelNum(ByVal eePass As Double)

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM wantednums where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then Return
        Dim ecode, ename, etel, emony, etime, edate, Kcode, [enum], etype, KID, emonyval As String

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

        objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,sheeft,euser,etype) Values ('" & QuoteSql(ecode) & "', '" & QuoteSql(ename) & "', '" & QuoteSql(etel) & "',  " & Val(emony) & " , '" & QuoteSql(etime) & "', #" & CDate(edate).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, '" & QuoteSql(Kcode) & "', '" & QuoteSql([enum]) & "',  " & Val(emonyval) & " ,  " & publicdic.CurrSheeft & " ,  '" & QuoteSql(publicdic.Usrname) & "' ,  " & Val(etype) & ")")
        objDataSHN.DatabaseCommand("Delete From wantednums WHERE kid = " & eePass)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Builds a new ten-column table in display order and binds it to ConfNums. Only the amount
    ''' column is typed Double; the others hold text. The column indexes used below for widths and
    ''' colors depend on this order.
    ''' </summary>
    Private Sub GetConfirmedNumbers()

        Dim objDatatempo As New DataTable("temp")
        objDatatempo.Columns.Add("الرقم")
        objDatatempo.Columns.Add("المبلغ", GetType(Double))
        objDatatempo.Columns.Add("الاسم")
        objDatatempo.Columns.Add("الشركة")
        objDatatempo.Columns.Add("العملية")
        objDatatempo.Columns.Add("الوقت")
        objDatatempo.Columns.Add("التاريخ")
        objDatatempo.Columns.Add("رقم الفاتورة")
        objDatatempo.Columns.Add("مسلسل")
        objDatatempo.Columns.Add("الكود")

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT  * FROM okconfnums ")

        If objDataTabletemp.Rows.Count > 0 Then

            Dim X As DataRow
            Dim DD As Integer

            For DD = 0 To objDataTabletemp.Rows.Count - 1

                X = objDatatempo.NewRow()
                X(0) = objDataTabletemp.Rows(DD).Item("etel")
                X(1) = objDataTabletemp.Rows(DD).Item("emony")
                X(2) = objDataTabletemp.Rows(DD).Item("ename")

                ' A kcode outside 1 to 3 leaves the operator column empty, so that row gets no
                ' foreground color later.
                If Val(objDataTabletemp.Rows(DD).Item("kcode")) = 1 Then
                    X(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(DD).Item("kcode")) = 2 Then
                    X(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(DD).Item("kcode")) = 3 Then
                    X(3) = "اتصالات"
                End If

                ' An etype of 2 shows the wholesale label. Any other value, including 1, shows the
                ' sectorial label, which is the value the coloring loop below looks for.
                If objDataTabletemp.Rows(DD).Item("etype") = 2 Then
                    X(4) = "جملة"
                Else
                    X(4) = "قطاعى"
                End If

                X(5) = objDataTabletemp.Rows(DD).Item("etime")
                ' The date is shown as yyyy/MM/dd, so it sorts correctly as text.
                X(6) = Format(objDataTabletemp.Rows(DD).Item("edate"), "yyyy/MM/dd")
                X(7) = objDataTabletemp.Rows(DD).Item("enum")
                X(8) = objDataTabletemp.Rows(DD).Item("KID")
                X(9) = objDataTabletemp.Rows(DD).Item("ecode")
                objDatatempo.Rows.Add(X)
                X = Nothing

            Next

        End If
        ' If okconfnums is empty, the grid still receives an empty table with the full set of
        ' columns, so the width settings below still find all ten columns.
        ConfNums.DataSource = objDatatempo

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

        Dim B As Integer
        Dim i As Integer
        ' Each row's foreground color follows the operator name in column 3. Sectorial rows also
        ' get a PaleGoldenrod background. Both settings apply to all ten cells of the row.
        For i = 0 To ConfNums.RowCount - 1

            If ConfNums.Item(3, i).Value = "موبينيل" Then
                For B = 0 To 9
                    ConfNums.Item(B, i).Style.ForeColor = Color.DarkOrange
                Next

            ElseIf ConfNums.Item(3, i).Value = "فودافون" Then
                For B = 0 To 9
                    ConfNums.Item(B, i).Style.ForeColor = Color.Red
                Next

            ElseIf ConfNums.Item(3, i).Value = "اتصالات" Then
                For B = 0 To 9
                    ConfNums.Item(B, i).Style.ForeColor = Color.DarkGreen
                Next
            End If

            If ConfNums.Item(4, i).Value = "قطاعى" Then

                For B = 0 To 9
                    ConfNums.Item(B, i).Style.BackColor = Color.PaleGoldenrod
                Next
            End If

        Next

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Uses the same layout as GetConfirmedNumbers, except that the last column holds rsms. It
    ''' lists only FaultDone rows whose edate is today. edate is the request's original date, not
    ''' rdate, so a request entered on an earlier day that failed today is not listed.
    ''' </summary>
    Private Sub GetFaultNumbers()

        Dim objDatatempo As New DataTable("temp")
        objDatatempo.Columns.Add("الرقم")
        objDatatempo.Columns.Add("المبلغ", GetType(Double))
        objDatatempo.Columns.Add("الاسم")
        objDatatempo.Columns.Add("الشركة")
        objDatatempo.Columns.Add("العملية")
        objDatatempo.Columns.Add("الوقت")
        objDatatempo.Columns.Add("التاريخ")
        objDatatempo.Columns.Add("رقم الفاتورة")
        objDatatempo.Columns.Add("مسلسل")
        objDatatempo.Columns.Add("رد الشركة")

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT  * FROM FaultDone where edate = #" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#")

        If objDataTabletemp.Rows.Count > 0 Then

            Dim X As DataRow
            Dim DD As Integer

            For DD = 0 To objDataTabletemp.Rows.Count - 1

                X = objDatatempo.NewRow()
                X(0) = objDataTabletemp.Rows(DD).Item("etel")
                X(1) = objDataTabletemp.Rows(DD).Item("emony")
                X(2) = objDataTabletemp.Rows(DD).Item("ename")

                If Val(objDataTabletemp.Rows(DD).Item("kcode")) = 1 Then
                    X(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(DD).Item("kcode")) = 2 Then
                    X(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(DD).Item("kcode")) = 3 Then
                    X(3) = "اتصالات"
                End If

                If objDataTabletemp.Rows(DD).Item("etype") = 2 Then
                    X(4) = "جملة"
                Else
                    X(4) = "قطاعى"
                End If

                X(5) = objDataTabletemp.Rows(DD).Item("etime")
                X(6) = Format(objDataTabletemp.Rows(DD).Item("edate"), "yyyy/MM/dd")
                X(7) = objDataTabletemp.Rows(DD).Item("enum")
                X(8) = objDataTabletemp.Rows(DD).Item("KID")
                X(9) = objDataTabletemp.Rows(DD).Item("rsms")
                objDatatempo.Rows.Add(X)
                X = Nothing

            Next

        End If
        ' The table is rebuilt on every call, so rows removed by ReturnToConfirmed disappear the
        ' next time this runs.
        ErrorNums.DataSource = objDatatempo

        ErrorNums.Columns(0).Width = 180
        ErrorNums.Columns(1).Width = 70
        ErrorNums.Columns(2).Width = 150
        ErrorNums.Columns(3).Width = 100
        ErrorNums.Columns(4).Width = 80
        ErrorNums.Columns(5).Width = 120
        ErrorNums.Columns(6).Width = 120
        ErrorNums.Columns(7).Width = 100
        ErrorNums.Columns(8).Width = 80
        ' The last column holds the returned message text, so it is made wider than the rest.
        ErrorNums.Columns(9).Width = 250

        Dim B As Integer
        Dim i As Integer
        ' Uses the same coloring rules as the confirmed grid: the foreground follows the operator
        ' and sectorial rows get a background.
        For i = 0 To ErrorNums.RowCount - 1

            If ErrorNums.Item(3, i).Value = "موبينيل" Then
                For B = 0 To 9
                    ErrorNums.Item(B, i).Style.ForeColor = Color.DarkOrange
                Next

            ElseIf ErrorNums.Item(3, i).Value = "فودافون" Then
                For B = 0 To 9
                    ErrorNums.Item(B, i).Style.ForeColor = Color.Red
                Next

            ElseIf ErrorNums.Item(3, i).Value = "اتصالات" Then
                For B = 0 To 9
                    ErrorNums.Item(B, i).Style.ForeColor = Color.DarkGreen
                Next
            End If

            If ErrorNums.Item(4, i).Value = "قطاعى" Then

                For B = 0 To 9
                    ErrorNums.Item(B, i).Style.BackColor = Color.PaleGoldenrod
                Next
            End If

        Next

        Application.DoEvents()
    End Sub

#End Region


#End Region

End Class
