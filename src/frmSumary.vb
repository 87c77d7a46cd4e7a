''' <summary>
''' Shows a day's or a shift's charging totals, split by kcode 1 to 3 and etype 1 and 2, plus ImpSms
''' totals split by ecomp 1 to 3. Reset opens objData on the data file, and loading the form then
''' runs the date summary at once. Each summary handler disables both buttons and blanks every box
''' with ClearAll. It then runs the four Set methods for its filter (BDate's day or the txtSheeft
''' number) and adds the per-group boxes into the txtST, txtWT and txtTT rows. The Set methods share
''' objDataTabletemp as scratch and write straight into the text boxes, so every later sum reads
''' what an earlier step put on screen.
''' </summary>
Public Class frmSumary
#Region "Reset Interface"
    Private objDataTable As DataTable
    ''' <summary>
    ''' Scratch result for every Set method; each query overwrites it, so it holds only the latest
    ''' query's rows.
    ''' </summary>
    Private objDataTabletemp As DataTable
    Private objDataTabletemp2 As DataTable
    ''' <summary>
    ''' Database wrapper opened by Reset; every Set method queries through it, so Reset has to run
    ''' before any of them.
    ''' </summary>
    Private objData As CData
    Private objData2 As CData
    Private objDatatrades As CData
    Private Sub Reset()
        ' With errors resumed, a failure to open the file leaves objData unset, so later queries
        ' fail and their boxes stay blank.
        On Error Resume Next
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub

    ''' <summary>
    ''' Fills the kcode 1 boxes for the picked day: etype 1 rows go to txtSM and txtSM2, etype 2
    ''' rows go to txtWM and txtWM2, with emony in the first box of each pair and emonyval in the
    ''' "2" box. An aggregate query returns one row even with no matching records, but its sums are
    ''' then Null. Assigning that to Text raises an error that On Error Resume Next skips, so the
    ''' box keeps the blank ClearAll gave it.
    ''' </summary>
    Private Sub SetMobinil()
        On Error Resume Next
        Dim wherecconnd As String
        ' val(kcode) turns the stored code into a number inside the query, so the match against 1
        ' is numeric.
        wherecconnd = " and etype = 1  and val(kcode) = 1 "
        ' Value.Date drops the time part. The date is written into the SQL as month-first
        ' text, between # marks.
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony) ,sum(emonyval) FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtSM.Text = objDataTabletemp.Rows(0).Item(0)
            txtSM2.Text = objDataTabletemp.Rows(0).Item(1)
            ' Lets the form repaint the new value before the next query; the caller disables both
            ' buttons so these pumped messages can't start another summary mid-run.
            Application.DoEvents()
        End If
        wherecconnd = " and etype = 2  and val(kcode) = 1 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony) ,sum(emonyval) FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtWM.Text = objDataTabletemp.Rows(0).Item(0)
            txtWM2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        ' Val reads a blank box as 0, so a missing half still gives a total: 150 in txtSM and a
        ' blank txtWM make txtTM 150.
        txtTM.Text = Val(txtSM.Text) + Val(txtWM.Text)
        txtTM2.Text = Val(txtSM2.Text) + Val(txtWM2.Text)
    End Sub

    ''' <summary>
    ''' Sums emony from ImpSms for the picked day for each ecomp 1, 2 and 3 into txtTMB, txtTVB and
    ''' txtTEB. Unlike the chargedone queries, these have no second column.
    ''' </summary>
    Private Sub SetBuyedFromAll()
        On Error Resume Next
        Dim wherecconnd As String
        wherecconnd = " and ecomp = 1 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony)  FROM ImpSms where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtTMB.Text = objDataTabletemp.Rows(0).Item(0)
            Application.DoEvents()
        End If
        wherecconnd = " and ecomp = 2 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony)  FROM ImpSms where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtTVB.Text = objDataTabletemp.Rows(0).Item(0)
            Application.DoEvents()
        End If
        wherecconnd = " and ecomp = 3 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony)  FROM ImpSms where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtTEB.Text = objDataTabletemp.Rows(0).Item(0)
            Application.DoEvents()
        End If
        ' This total is made here rather than in the click handler, for example 100, blank and 40
        ' give 140.
        txtTTB.Text = Val(txtTMB.Text) + Val(txtTVB.Text) + Val(txtTEB.Text)
    End Sub

    ''' <summary>
    ''' Same steps as the kcode 1 method, for kcode 2, filling the V boxes.
    ''' </summary>
    Private Sub SetVoda()
        On Error Resume Next
        Dim wherecconnd As String
        wherecconnd = " and etype = 1  and val(kcode) = 2 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony),sum(emonyval) FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtSV.Text = objDataTabletemp.Rows(0).Item(0)
            txtSV2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        wherecconnd = " and etype = 2  and val(kcode) = 2 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony) ,sum(emonyval) FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtWV.Text = objDataTabletemp.Rows(0).Item(0)
            txtWV2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        txtTV.Text = Val(txtSV.Text) + Val(txtWV.Text)
        txtTV2.Text = Val(txtSV2.Text) + Val(txtWV2.Text)
    End Sub


    ''' <summary>
    ''' Same steps for kcode 3, filling the E boxes.
    ''' </summary>
    Private Sub SetEtisalte()
        On Error Resume Next
        Dim wherecconnd As String
        wherecconnd = " and etype = 1  and val(kcode) = 3 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony),sum(emonyval) FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtSE.Text = objDataTabletemp.Rows(0).Item(0)
            txtSE2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        wherecconnd = " and etype = 2  and val(kcode) = 3 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony),sum(emonyval) FROM chargedone where  edate = #" & BDate.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtWE.Text = objDataTabletemp.Rows(0).Item(0)
            txtWE2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        txtTE.Text = Val(txtSE.Text) + Val(txtWE.Text)
        txtTE2.Text = Val(txtSE2.Text) + Val(txtWE2.Text)
    End Sub


    ''' <summary>
    ''' Shift version of the kcode 1 method: it filters on sheeft instead of the date but writes to
    ''' the same boxes, so the date and shift views replace each other.
    ''' </summary>
    Private Sub SetMobinilSheeft()
        On Error Resume Next
        Dim wherecconnd As String
        wherecconnd = " and etype = 1  and val(kcode) = 1 "
        ' Val turns the typed shift into a number before it goes into the SQL, so "12abc" becomes
        ' 12 and text with no leading digits becomes 0.
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony) ,sum(emonyval) FROM chargedone where  sheeft = " & Val(txtSheeft.Text) & " " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtSM.Text = objDataTabletemp.Rows(0).Item(0)
            txtSM2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        wherecconnd = " and etype = 2  and val(kcode) = 1 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony) ,sum(emonyval) FROM chargedone where " & "sheeft = " & Val(txtSheeft.Text) & " " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtWM.Text = objDataTabletemp.Rows(0).Item(0)
            txtWM2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        txtTM.Text = Val(txtSM.Text) + Val(txtWM.Text)
        txtTM2.Text = Val(txtSM2.Text) + Val(txtWM2.Text)
    End Sub


    ''' <summary>
    ''' Shift version for kcode 2, filling the V boxes.
    ''' </summary>
    Private Sub SetVodaSheeft()
        On Error Resume Next
        Dim wherecconnd As String
        wherecconnd = " and etype = 1  and val(kcode) = 2 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony),sum(emonyval) FROM chargedone where  sheeft = " & Val(txtSheeft.Text) & "  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtSV.Text = objDataTabletemp.Rows(0).Item(0)
            txtSV2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        wherecconnd = " and etype = 2  and val(kcode) = 2 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony) ,sum(emonyval) FROM chargedone where sheeft = " & Val(txtSheeft.Text) & " " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtWV.Text = objDataTabletemp.Rows(0).Item(0)
            txtWV2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        txtTV.Text = Val(txtSV.Text) + Val(txtWV.Text)
        txtTV2.Text = Val(txtSV2.Text) + Val(txtWV2.Text)
    End Sub


    ''' <summary>
    ''' Shift version for kcode 3, filling the E boxes.
    ''' </summary>
    Private Sub SetEtisalteSheeft()
        On Error Resume Next
        Dim wherecconnd As String
        wherecconnd = " and etype = 1  and val(kcode) = 3 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony),sum(emonyval) FROM chargedone where  sheeft = " & Val(txtSheeft.Text) & " " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtSE.Text = objDataTabletemp.Rows(0).Item(0)
            txtSE2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        wherecconnd = " and etype = 2  and val(kcode) = 3 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony),sum(emonyval) FROM chargedone where  sheeft = " & Val(txtSheeft.Text) & " " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtWE.Text = objDataTabletemp.Rows(0).Item(0)
            txtWE2.Text = objDataTabletemp.Rows(0).Item(1)
            Application.DoEvents()
        End If
        txtTE.Text = Val(txtSE.Text) + Val(txtWE.Text)
        txtTE2.Text = Val(txtSE2.Text) + Val(txtWE2.Text)
    End Sub


    ''' <summary>
    ''' Shift version of the ImpSms totals, using the same ecomp split and the same txtTTB sum.
    ''' </summary>
    Private Sub SetBuyedFromAllSheeft()
        On Error Resume Next
        Dim wherecconnd As String
        wherecconnd = " and ecomp = 1 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony)  FROM ImpSms where  sheeft = " & Val(txtSheeft.Text) & "   " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtTMB.Text = objDataTabletemp.Rows(0).Item(0)
            Application.DoEvents()
        End If
        wherecconnd = " and ecomp = 2 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony)  FROM ImpSms where  sheeft = " & Val(txtSheeft.Text) & "  " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtTVB.Text = objDataTabletemp.Rows(0).Item(0)
            Application.DoEvents()
        End If
        wherecconnd = " and ecomp = 3 "
        objDataTabletemp = objData.QueryDatabase("SELECT sum(emony)  FROM ImpSms where   sheeft = " & Val(txtSheeft.Text) & "   " & wherecconnd & "")
        If objDataTabletemp.Rows.Count > 0 Then
            txtTEB.Text = objDataTabletemp.Rows(0).Item(0)
            Application.DoEvents()
        End If
        txtTTB.Text = Val(txtTMB.Text) + Val(txtTVB.Text) + Val(txtTEB.Text)
    End Sub
    ''' <summary>
    ''' Blanks every result box, so a query that returns Null sums leaves an empty box rather than
    ''' the previous run's figure; both handlers call it before their Set methods.
    ''' </summary>
    Private Sub ClearAll()

        txtSE.Text = ""
        txtWE.Text = ""
        txtTE.Text = ""
        txtTEB.Text = ""
        txtSV.Text = ""
        txtWV.Text = ""
        txtTV.Text = ""
        txtTVB.Text = ""
        txtSM.Text = ""
        txtWM.Text = ""
        txtTM.Text = ""
        txtTMB.Text = ""
        txtST.Text = ""
        txtWT.Text = ""
        txtTT.Text = ""
        txtTTB.Text = ""
        txtSE2.Text = ""
        txtWE2.Text = ""
        txtTE2.Text = ""
        txtSV2.Text = ""
        txtWV2.Text = ""
        txtTV2.Text = ""
        txtSM2.Text = ""
        txtWM2.Text = ""
        txtTM2.Text = ""
        txtST2.Text = ""
        txtWT2.Text = ""
        txtTT2.Text = ""
        Application.DoEvents()
    End Sub
#End Region
#Region "Save To ComputerUsb"
    Private Sub frmSumary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset comes first because the summary queries go through objData; the summary for
        ' BDate's current value then shows without a click.
        Reset()
        btnSaveUsb_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Runs the date summary: the buttons are locked for the whole run, and the Set methods run in
    ''' a fixed order before the grand totals.
    ''' </summary>
    Private Sub btnSaveUsb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveUsb.Click
        btnSaveUsb.Enabled = False
        btnSheeft.Enabled = False
        ClearAll()
        SetMobinil()
        SetVoda()
        SetEtisalte()
        SetBuyedFromAll()
        ' Grand totals over kcodes 1 to 3: txtST adds the etype 1 boxes, txtWT adds the etype 2
        ' boxes and txtTT adds the per-group totals, and the "2" boxes repeat this for emonyval.
        ' For example txtSE 10, txtSV 20 and txtSM 30 give txtST 60.
        txtTT.Text = Val(txtTE.Text) + Val(txtTV.Text) + Val(txtTM.Text)
        txtWT.Text = Val(txtWE.Text) + Val(txtWV.Text) + Val(txtWM.Text)
        txtST.Text = Val(txtSE.Text) + Val(txtSV.Text) + Val(txtSM.Text)
        txtTT2.Text = Val(txtTE2.Text) + Val(txtTV2.Text) + Val(txtTM2.Text)
        txtWT2.Text = Val(txtWE2.Text) + Val(txtWV2.Text) + Val(txtWM2.Text)
        txtST2.Text = Val(txtSE2.Text) + Val(txtSV2.Text) + Val(txtSM2.Text)
        ' Errors in the Set methods are resumed inside them, so this line is reached and the
        ' buttons come back even when queries fail.
        btnSaveUsb.Enabled = True
        btnSheeft.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs the shift summary with the same locking, clearing and totalling as the date summary,
    ''' but filtered on txtSheeft.
    ''' </summary>
    Private Sub btnSheeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSheeft.Click
        btnSaveUsb.Enabled = False
        btnSheeft.Enabled = False
        ClearAll()
        SetMobinilSheeft()
        SetVodaSheeft()
        SetEtisalteSheeft()
        SetBuyedFromAllSheeft()
        txtTT.Text = Val(txtTE.Text) + Val(txtTV.Text) + Val(txtTM.Text)
        txtWT.Text = Val(txtWE.Text) + Val(txtWV.Text) + Val(txtWM.Text)
        txtST.Text = Val(txtSE.Text) + Val(txtSV.Text) + Val(txtSM.Text)
        txtTT2.Text = Val(txtTE2.Text) + Val(txtTV2.Text) + Val(txtTM2.Text)
        txtWT2.Text = Val(txtWE2.Text) + Val(txtWV2.Text) + Val(txtWM2.Text)
        txtST2.Text = Val(txtSE2.Text) + Val(txtSV2.Text) + Val(txtSM2.Text)
        btnSaveUsb.Enabled = True
        btnSheeft.Enabled = True
    End Sub
#End Region

    Private Sub txtSheeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSheeft.KeyPress
        ' The key's code is compared with Keys.Enter (13), so only Enter acts, and a blank or
        ' all-space shift box is ignored with no query run.
        If Asc(e.KeyChar) = Keys.Enter Then
            If txtSheeft.Text.Trim.Length > 0 Then
                btnSheeft_Click(sender, e)
            End If
        End If
    End Sub
End Class
