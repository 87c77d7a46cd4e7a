' Moves charge requests between database tables and sends queued requests to a modem for charging.
' A request starts in wantednums, and confirmedNum copies it into okconfnums. chargethisRow takes
' an okconfnums row, checks the operator's checkbox and modem label, removes the row, charges it
' through ChargeTONumber and files it in chargedone or FaultDone. ReturnToConfirmed,
' DelconfirmedNum, DelNum and DelNumAllWanted move FaultDone, okconfnums or wantednums rows back a
' step or into the wantednumsDel archive, each inserting the copy before deleting the source.
' Every statement is built as text, with values passed through SqlText and SqlDate.
Imports System.Management
Imports System.Net.IPAddress
Imports System.Net.Dns
Imports System.DateTime
Imports System.Globalization

Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares a value for a single-quoted SQL text literal by doubling each quote, so "O'Neil"
    ''' becomes "O''Neil"; Nothing gives an empty string, which the callers then wrap in quotes.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Writes a date in month-first form for a #...# literal, whatever the current culture.
    ''' </summary>
    Private Shared Function SqlDate(ByVal value As Date) As String
        ' The invariant culture keeps the slashes and digits fixed, so day 5 of month 3 always
        ' becomes "03/05/" plus the four-digit year, even under a day-first culture.
        Return value.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Charges one queued request found by its phone number, then records the outcome; several
    ''' conditions end it early, and those early exits leave the okconfnums row in place for a later
    ''' try.
    ''' </summary>
    Private Sub chargethisRow(ByVal eePass As String)
        Dim eCode As String
        Dim eName As String
        Dim eTel As String
        Dim eMony As String
        Dim eTime As String
        Dim eDate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String
        Dim econtype As String

        ' eePass is matched against etel, the phone number, not against kid; when several queued
        ' rows share the number, only the first one returned is read and charged.
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM okconfnums where etel = '" & SqlText(eePass) & "'")
        If objDataTabletemp.Rows.Count = 0 Then
            Return
        End If
        eCode = objDataTabletemp.Rows(0).Item("ecode")
        eName = objDataTabletemp.Rows(0).Item("ename")
        eTel = objDataTabletemp.Rows(0).Item("etel")
        eMony = objDataTabletemp.Rows(0).Item("emony")
        eTime = objDataTabletemp.Rows(0).Item("etime")
        eDate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")
        econtype = ""

        lblCSNum.Text = eTel
        lblCSMony.Text = eMony

        lblInfoRet.Text = ""

        ' Kcode is stored as text, so Val turns "1" into 1; an operator whose checkbox is cleared
        ' is skipped silently, with no message and no change to the tables.
        If Val(Kcode) = 1 Then
            If chkM.Checked = False Then
                Exit Sub
            Else
                ' A modem label whose trimmed text is shorter than two characters counts as a
                ' missing connection, and the request stays queued.
                If lblM.Text.Trim.Length < 2 Then
                    MsgBox("توجد مشكلة فى اتصال شريحة موبينيل وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                    Exit Sub
                End If
                econtype = lblM.Text
            End If
        End If

        If Val(Kcode) = 2 Then
            If chkV.Checked = False Then
                Exit Sub
            Else
                If lblV.Text.Trim.Length < 2 Then
                    MsgBox("توجد مشكلة فى اتصال شريحة فودافون وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                    Exit Sub
                End If
                econtype = lblV.Text
            End If
        End If

        If Val(Kcode) = 3 Then
            If chkE.Checked = False Then
                Exit Sub
            Else
                If lblE.Text.Trim.Length < 2 Then
                    MsgBox("توجد مشكلة فى اتصال شريحة اتصالات وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                    Exit Sub
                End If
                ' Only operator 3 has its balance checked here, against the raw amount: a balance
                ' label of 5 and an amount of 10 give -5, so the charge stops before anything is
                ' deleted.
                If Val(lblBalanceE.Text) - Val(eMony) < 0 Then
                    MsgBox("توجد مشكلة فى رصيد شريحة اتصالات وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
                    Exit Sub
                End If
                econtype = lblE.Text
            End If
        End If

        Dim z As String

        ' econtype holds the chosen modem label and must be longer than two characters; a Kcode
        ' other than 1, 2 or 3 leaves it empty and leads to the modem message below.
        If econtype.Trim.Length > 2 Then
            ' The queued row is deleted before the modem call and then written to exactly one of
            ' FaultDone or chargedone, so a request that gets this far leaves okconfnums. The
            ' delete matches on the number and KID of the row read, so queued rows with another
            ' KID stay for a later charge.
            objDataSHN.DatabaseCommand("Delete From okconfnums WHERE etel = '" & SqlText(eePass) & "' And kid = " & Val(KID))
            ' The amount text is turned into a Double and Val(etype) into an Integer to fit
            ' ChargeTONumber's parameters; the returned text decides which table the request lands
            ' in.
            z = ChargeTONumber(Kcode, eTel, eMony, Val(etype))
            ' The charge report is added before the result is checked, so failed charges are
            ' reported as well as successful ones.
            AddChrgRep(eTel, eName, Val(eMony), Val(Kcode))
        Else
            MsgBox("توجد مشكلة فى اتصال المودم وبذلك لم يتم الشحن ", MsgBoxStyle.Critical, "نجم المبيعات")
            Exit Sub
        End If

        ' Any result that contains "ERROR" anywhere counts as a failure, including the plain
        ' "ERROR" that ChargeTONumber returns for an unknown operator code.
        If z.Contains("ERROR") Then
            If Val(etype) = 1 Then
                txtInfo.Text = "حدث خطء عند شحن  " & eMony & "على رقم " & eTel & vbNewLine & txtInfo.Text
            Else
                txtInfo.Text = "حدث خطء عند تحويل  " & eMony & "على رقم " & eTel & vbNewLine & txtInfo.Text
            End If
            ' The failure counter is kept in the label text itself; Val reads an empty label as 0,
            ' so the first failure shows 1.
            lblC01E.Text = Val(lblC01E.Text) + 1
            ' Dates go between # signs as date literals, while text fields are quoted. rtime
            ' receives the time of day as quoted text, and rdate receives today's date as a
            ' literal. rsms takes lblInfoRet.Text, which was cleared at the start of this row.
            objDataSHN.DatabaseCommand("Insert Into FaultDone (ecode,ename,etel,emony,etime,edate,Kcode,enum,rtime,rdate,etype,emonyval,rsms,sheeft,euser,KID) Values (" & _
                   "'" & SqlText(eCode) & "', " & _
                   "'" & SqlText(eName) & "', " & _
                   "'" & SqlText(eTel) & "', " & _
                   " " & Val(eMony) & " , " & _
                   "'" & SqlText(eTime) & "', " & _
                   "#" & SqlDate(CDate(eDate)) & "#, " & _
                   "'" & SqlText(Kcode) & "', " & _
                   "'" & SqlText([enum]) & "', " & _
                   "'" & DateAndTime.TimeOfDay & "', " & _
                   "#" & SqlDate(Date.Today) & "#, " & _
                   " " & Val(etype) & " , " & _
                   " " & Val(emonyval) & " , " & _
                   " '" & SqlText(lblInfoRet.Text) & "' , " & _
                   " " & publicdic.CurrSheeft & " , " & _
                   " '" & SqlText(publicdic.Usrname) & "' , " & _
                   " " & Val(KID) & ")")
        Else
            ' Success counter, kept in its label the same way as the failure counter.
            lblC01.Text = Val(lblC01.Text) + 1
            If Val(etype) = 1 Then
                txtInfo.Text = "تم شحن  مبلغ " & eMony & "على رقم " & eTel & "قطاعى بنجاح " & vbNewLine & txtInfo.Text
            Else
                txtInfo.Text = "تم تحويل  مبلغ " & eMony & "على رقم " & eTel & "جملة بنجاح" & vbNewLine & txtInfo.Text
            End If
            ' Processes pending window messages so the new txtInfo line is drawn before the
            ' database insert runs.
            Application.DoEvents()
            ' Same columns as the FaultDone insert apart from rsms, with the current shift and
            ' user name stamped on the row.
            objDataSHN.DatabaseCommand("Insert Into chargedone (ecode,ename,etel,emony,etime,edate,Kcode,enum,rtime,rdate,etype,emonyval,sheeft,euser,KID) Values (" & _
                                       "'" & SqlText(eCode) & "', " & _
                                       "'" & SqlText(eName) & "', " & _
                                       "'" & SqlText(eTel) & "', " & _
                                       " " & Val(eMony) & " , " & _
                                       "'" & SqlText(eTime) & "', " & _
                                       "#" & SqlDate(CDate(eDate)) & "#, " & _
                                       "'" & SqlText(Kcode) & "', " & _
                                       "'" & SqlText([enum]) & "', " & _
                                       "'" & DateAndTime.TimeOfDay & "', " & _
                                       "#" & SqlDate(Date.Today) & "#, " & _
                                       " " & Val(etype) & " , " & _
                                       " " & Val(emonyval) & " , " & _
                                       " " & publicdic.CurrSheeft & " , " & _
                                       " '" & SqlText(publicdic.Usrname) & "' , " & _
                                       " " & Val(KID) & ")")
            Application.DoEvents()
            If Val(Kcode) = 1 Then
                ' The shown balance drops by the amount times 1.428333: balance 100 and amount 10
                ' give 100 - 14.28333 = 85.71667, formatted to "85.72" and read back by Val as
                ' 85.72.
                lblBalanceM.Text = Val((Val(lblBalanceM.Text) - Val(eMony) * 1.428333).ToString("####.##"))
            ElseIf Val(Kcode) = 2 Then
                lblBalanceV.Text = Val((Val(lblBalanceV.Text) - Val(eMony) * 1.428333).ToString("####.##"))
            ElseIf Val(Kcode) = 3 Then
                lblBalanceE.Text = Val((Val(lblBalanceE.Text) - Val(eMony) * 1.428333).ToString("####.##"))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Picks the charge routine from the operator code and the type: etype 1 chooses the first
    ''' method of each pair and any other value the second. The code is compared as exact text, so
    ''' only "1", "2" or "3" reach a modem, and anything else returns "ERROR".
    ''' </summary>
    Private Function ChargeTONumber(ByVal OperatorEt As String, ByVal Enumber As String, ByVal emony As Double, ByVal etype As Integer) As String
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
        End If
        Return "ERROR"
    End Function

    ''' <summary>
    ''' Copies one wantednums request, found by kid, into okconfnums so chargethisRow can charge it,
    ''' then removes it from wantednums.
    ''' </summary>
    Private Sub confirmedNum(ByVal eePass As Double, ByVal Ess As Integer)
        Dim eCode As String
        Dim eName As String
        Dim eTel As String
        Dim eMony As String
        Dim eTime As String
        Dim eDate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String

        ' The Double kid goes straight into the SQL text, so 42 becomes "kid = 42"; an unknown kid
        ' returns without changing anything.
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM wantednums where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then
            Return
        End If
        eCode = objDataTabletemp.Rows(0).Item("ecode")
        eName = objDataTabletemp.Rows(0).Item("ename")
        eTel = objDataTabletemp.Rows(0).Item("etel")
        eMony = objDataTabletemp.Rows(0).Item("emony")
        eTime = objDataTabletemp.Rows(0).Item("etime")
        eDate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        ' Ess = 0 takes the type from the form instead of the stored row: RB1 checked gives type
        ' 2, unchecked gives type 1; any other Ess keeps the stored etype.
        If Ess = 0 Then
            If RB1.Checked = True Then
                etype = "2"
            Else
                etype = "1"
            End If
        Else
            etype = objDataTabletemp.Rows(0).Item("etype")
        End If
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")

        ' KID is copied along, because chargethisRow later deletes the queued row by both phone
        ' number and kid.
        objDataSHN.DatabaseCommand("Insert Into okconfnums (ecode,ename,etel,emony,etime,edate,Kcode,enum,etype,emonyval,KID) Values (" & _
                               "'" & SqlText(eCode) & "', " & _
                               "'" & SqlText(eName) & "', " & _
                               "'" & SqlText(eTel) & "', " & _
                               " " & Val(eMony) & " , " & _
                               "'" & SqlText(eTime) & "', " & _
                               "#" & SqlDate(CDate(eDate)) & "#, " & _
                               "'" & SqlText(Kcode) & "', " & _
                               "'" & SqlText([enum]) & "', " & _
                               " " & Val(etype) & " , " & _
                               " " & Val(emonyval) & " , " & _
                               " " & Val(KID) & ")")
        ' The delete follows the insert, so the request is already in okconfnums before it leaves
        ' wantednums.
        objDataSHN.DatabaseCommand("Delete From wantednums WHERE kid = " & eePass)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Takes a failed charge from FaultDone by kid: eflages = 1 requeues it in okconfnums for
    ''' another charge attempt, and any other value archives it in wantednumsDel. Either way it is
    ''' then removed from FaultDone.
    ''' </summary>
    Private Sub ReturnToConfirmed(ByVal eePass As Double, ByVal eflages As Integer)
        Dim eCode As String
        Dim eName As String
        Dim eTel As String
        Dim eMony As String
        Dim eTime As String
        Dim eDate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM FaultDone where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then
            Return
        End If
        eCode = objDataTabletemp.Rows(0).Item("ecode")
        eName = objDataTabletemp.Rows(0).Item("ename")
        eTel = objDataTabletemp.Rows(0).Item("etel")
        eMony = objDataTabletemp.Rows(0).Item("emony")
        eTime = objDataTabletemp.Rows(0).Item("etime")
        eDate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")

        If eflages = 1 Then
            ' The requeued row keeps its KID, which chargethisRow needs for its delete.
            objDataSHN.DatabaseCommand("Insert Into okconfnums (ecode,ename,etel,emony,etime,edate,Kcode,enum,etype,emonyval,KID) Values (" & _
                               "'" & SqlText(eCode) & "', " & _
                               "'" & SqlText(eName) & "', " & _
                               "'" & SqlText(eTel) & "', " & _
                               " " & Val(eMony) & " , " & _
                               "'" & SqlText(eTime) & "', " & _
                               "#" & SqlDate(CDate(eDate)) & "#, " & _
                               "'" & SqlText(Kcode) & "', " & _
                               "'" & SqlText([enum]) & "', " & _
                               " " & Val(etype) & " , " & _
                               " " & Val(emonyval) & " , " & _
                               " " & Val(KID) & ")")
        Else
            ' This archive insert writes no KID, shift or user, while the archive inserts in
            ' DelconfirmedNum, DelNum and DelNumAllWanted add the current shift and user name.
            objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,etype) Values (" & _
                                       "'" & SqlText(eCode) & "', " & _
                                       "'" & SqlText(eName) & "', " & _
                                       "'" & SqlText(eTel) & "', " & _
                                       " " & Val(eMony) & " , " & _
                                       "'" & SqlText(eTime) & "', " & _
                                       "#" & SqlDate(CDate(eDate)) & "#, " & _
                                       "'" & SqlText(Kcode) & "', " & _
                                       "'" & SqlText([enum]) & "', " & _
                                       " " & Val(emonyval) & " , " & _
                                       " " & Val(etype) & ")")
        End If
        ' Every FaultDone row with this kid is deleted, although only the first one read was
        ' copied.
        objDataSHN.DatabaseCommand("Delete From FaultDone WHERE kid = " & eePass)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Takes a confirmed request from okconfnums by kid: Eflags = 1 sends it back to wantednums,
    ''' and any other value archives it in wantednumsDel with the current shift and user. It is then
    ''' deleted from okconfnums.
    ''' </summary>
    Private Sub DelconfirmedNum(ByVal eePass As Double, ByVal Eflags As Integer)
        Dim eCode As String
        Dim eName As String
        Dim eTel As String
        Dim eMony As String
        Dim eTime As String
        Dim eDate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM okconfnums where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then
            Return
        End If
        eCode = objDataTabletemp.Rows(0).Item("ecode")
        eName = objDataTabletemp.Rows(0).Item("ename")
        eTel = objDataTabletemp.Rows(0).Item("etel")
        eMony = objDataTabletemp.Rows(0).Item("emony")
        eTime = objDataTabletemp.Rows(0).Item("etime")
        eDate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")

        If Eflags = 1 Then
            ' KID is not among the columns written here, so the kid the row carried in okconfnums
            ' is not set by this insert.
            objDataSHN.DatabaseCommand("Insert Into wantednums (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,etype) Values (" & _
                                   "'" & SqlText(eCode) & "', " & _
                                   "'" & SqlText(eName) & "', " & _
                                   "'" & SqlText(eTel) & "', " & _
                                   " " & Val(eMony) & " , " & _
                                   "'" & SqlText(eTime) & "', " & _
                                   "#" & SqlDate(CDate(eDate)) & "#, " & _
                                   "'" & SqlText(Kcode) & "', " & _
                                   "'" & SqlText([enum]) & "', " & _
                                   " " & Val(emonyval) & " , " & _
                                   " " & Val(etype) & ")")
        Else
            objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,sheeft,euser,etype) Values (" & _
                                       "'" & SqlText(eCode) & "', " & _
                                       "'" & SqlText(eName) & "', " & _
                                       "'" & SqlText(eTel) & "', " & _
                                       " " & Val(eMony) & " , " & _
                                       "'" & SqlText(eTime) & "', " & _
                                       "#" & SqlDate(CDate(eDate)) & "#, " & _
                                       "'" & SqlText(Kcode) & "', " & _
                                       "'" & SqlText([enum]) & "', " & _
                                       " " & Val(emonyval) & " , " & _
                                       " " & publicdic.CurrSheeft & " , " & _
                                       " '" & SqlText(publicdic.Usrname) & "' , " & _
                                       " " & Val(etype) & ")")
        End If

        ' The delete matches every okconfnums row with this kid, so any duplicate of the row
        ' copied above is removed too.
        objDataSHN.DatabaseCommand("Delete From okconfnums WHERE kid = " & eePass)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Archives one wantednums request, found by kid, into wantednumsDel with the current shift and
    ''' user, then deletes it from wantednums.
    ''' </summary>
    Private Sub DelNum(ByVal eePass As Double)
        Dim eCode As String
        Dim eName As String
        Dim eTel As String
        Dim eMony As String
        Dim eTime As String
        Dim eDate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM wantednums where kid = " & eePass)
        If objDataTabletemp.Rows.Count = 0 Then
            Return
        End If
        eCode = objDataTabletemp.Rows(0).Item("ecode")
        eName = objDataTabletemp.Rows(0).Item("ename")
        eTel = objDataTabletemp.Rows(0).Item("etel")
        eMony = objDataTabletemp.Rows(0).Item("emony")
        eTime = objDataTabletemp.Rows(0).Item("etime")
        eDate = objDataTabletemp.Rows(0).Item("edate")
        Kcode = objDataTabletemp.Rows(0).Item("Kcode")
        [enum] = objDataTabletemp.Rows(0).Item("enum")
        etype = objDataTabletemp.Rows(0).Item("etype")
        KID = objDataTabletemp.Rows(0).Item("KID")
        emonyval = objDataTabletemp.Rows(0).Item("emonyval")

        objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,sheeft,euser,etype) Values (" & _
                                   "'" & SqlText(eCode) & "', " & _
                                   "'" & SqlText(eName) & "', " & _
                                   "'" & SqlText(eTel) & "', " & _
                                   " " & Val(eMony) & " , " & _
                                   "'" & SqlText(eTime) & "', " & _
                                   "#" & SqlDate(CDate(eDate)) & "#, " & _
                                   "'" & SqlText(Kcode) & "', " & _
                                   "'" & SqlText([enum]) & "', " & _
                                   " " & Val(emonyval) & " , " & _
                                   " " & publicdic.CurrSheeft & " , " & _
                                   " '" & SqlText(publicdic.Usrname) & "' , " & _
                                   " " & Val(etype) & ")")

        objDataSHN.DatabaseCommand("Delete From wantednums WHERE kid = " & eePass)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Archives every wantednums row into wantednumsDel, one insert per row, and then empties
    ''' wantednums.
    ''' </summary>
    Private Sub DelNumAllWanted()
        Dim eCode As String
        Dim eName As String
        Dim eTel As String
        Dim eMony As String
        Dim eTime As String
        Dim eDate As String
        Dim Kcode As String
        Dim [enum] As String
        Dim etype As String
        Dim KID As String
        Dim emonyval As String
        Dim rowcount As Integer

        objDataTabletemp = objDataSHN.QueryDatabase("SELECT * FROM wantednums ")
        If objDataTabletemp.Rows.Count = 0 Then
            Return
        End If


        rowcount = objDataTabletemp.Rows.Count
        If rowcount > 0 Then
            ' Each row read is copied with the current shift and user; the kid is not written into
            ' the archive.
            For i As Integer = 0 To rowcount - 1
                eCode = objDataTabletemp.Rows(i).Item("ecode")
                eName = objDataTabletemp.Rows(i).Item("ename")
                eTel = objDataTabletemp.Rows(i).Item("etel")
                eMony = objDataTabletemp.Rows(i).Item("emony")
                eTime = objDataTabletemp.Rows(i).Item("etime")
                eDate = objDataTabletemp.Rows(i).Item("edate")
                Kcode = objDataTabletemp.Rows(i).Item("Kcode")
                [enum] = objDataTabletemp.Rows(i).Item("enum")
                etype = objDataTabletemp.Rows(i).Item("etype")
                KID = objDataTabletemp.Rows(i).Item("KID")
                emonyval = objDataTabletemp.Rows(i).Item("emonyval")

                objDataSHN.DatabaseCommand("Insert Into wantednumsDel (ecode,ename,etel,emony,etime,edate,Kcode,enum,emonyval,sheeft,euser,etype) Values (" & _
                              "'" & SqlText(eCode) & "', " & _
                              "'" & SqlText(eName) & "', " & _
                              "'" & SqlText(eTel) & "', " & _
                              " " & Val(eMony) & " , " & _
                              "'" & SqlText(eTime) & "', " & _
                              "#" & SqlDate(CDate(eDate)) & "#, " & _
                              "'" & SqlText(Kcode) & "', " & _
                              "'" & SqlText([enum]) & "', " & _
                              " " & Val(emonyval) & " , " & _
                              " " & publicdic.CurrSheeft & " , " & _
                              " '" & SqlText(publicdic.Usrname) & "' , " & _
                              " " & Val(etype) & ")")
            Next
        End If

        ' A single unfiltered delete runs after the loop, so each row read above is archived
        ' before the table is cleared.
        objDataSHN.DatabaseCommand("Delete From wantednums")
        Application.DoEvents()
    End Sub

End Class
