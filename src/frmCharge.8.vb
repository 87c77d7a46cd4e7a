' Loads three lists of numbers from the database into grids, colouring each row by its carrier
' code and sale type, and finds up to three USB modems, one per network, by probing serial ports
' with AT commands. RefreshNets drives the modem search: it resets the port labels to the "#"
' sentinel, lets TryToConnect (device discovery) or TryToConnectManual (configured COM numbers)
' fill them through TryToConnectThisModem, checks a modem's IMEI against IMStand, and then
' ConnectAllModems opens SPM, SPV and SPE on the ports found. SP1 is one shared probe port, so
' every probe closes it, renames it and reopens it before writing. The form's Load runs the search
' before loading the grids, and RefreshNets ends the program when no modem qualifies.
Imports System.Threading
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

#Region "Confirmed Numbers"

    ''' <summary>
    ''' Fills the ConfNums grid from every row of okconfnums, turning codes into display text, then
    ''' sizes and colours the grid. The widths and colouring loops address columns by index, so they
    ''' rely on the ten columns being added in exactly this order.
    ''' </summary>
    Private Sub GetConfirmedNumbers()
        Dim i, j As Int32
        Dim newtable As DataTable = New DataTable("temp")

        newtable.Columns.Add("الرقم")
        ' Only the amount column is typed Double, so it sorts and formats as a number; the other
        ' nine columns hold strings.
        newtable.Columns.Add("المبلغ", GetType(Double))
        newtable.Columns.Add("الاسم")
        newtable.Columns.Add("الشركة")
        newtable.Columns.Add("العملية")
        newtable.Columns.Add("الوقت")
        newtable.Columns.Add("التاريخ")
        newtable.Columns.Add("رقم الفاتورة")
        newtable.Columns.Add("مسلسل")
        newtable.Columns.Add("الكود")
        ' objDataTabletemp is a form-level field shared with the other loaders; each call replaces
        ' it, so it holds only the last query's rows.
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT  * FROM okconfnums ")
        If objDataTabletemp.Rows.Count > 0 Then
            For i = 0 To objDataTabletemp.Rows.Count - 1
                Dim newrow As DataRow = newtable.NewRow
                newrow.Item(0) = objDataTabletemp.Rows(i).Item("etel")
                newrow.Item(1) = objDataTabletemp.Rows(i).Item("emony")
                newrow.Item(2) = objDataTabletemp.Rows(i).Item("ename")
                ' kcode is read through Val, so numeric and text codes both match; any code other
                ' than 1, 2 or 3 leaves the company cell empty, and such a row later gets no text
                ' colour.
                If Val(objDataTabletemp.Rows(i).Item("kcode")) = 1 Then
                    newrow.Item(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(i).Item("kcode")) = 2 Then
                    newrow.Item(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(i).Item("kcode")) = 3 Then
                    newrow.Item(3) = "اتصالات"
                End If
                ' etype 2 gets one label and every other value gets the second label, which the
                ' colouring step below marks with a pale background.
                If objDataTabletemp.Rows(i).Item("etype") = 2 Then
                    newrow.Item(4) = "جملة"
                Else
                    newrow.Item(4) = "قطاعى"
                End If
                newrow.Item(5) = objDataTabletemp.Rows(i).Item("etime")
                ' The date is stored as zero-padded year/month/day text, so the string column
                ' still sorts in date order.
                newrow.Item(6) = Format(objDataTabletemp.Rows(i).Item("edate"), "yyyy/MM/dd")
                newrow.Item(7) = objDataTabletemp.Rows(i).Item("enum")
                newrow.Item(8) = objDataTabletemp.Rows(i).Item("KID")
                newrow.Item(9) = objDataTabletemp.Rows(i).Item("ecode")
                newtable.Rows.Add(newrow)
                newrow = Nothing
            Next
        End If
        ' Widths are set only after binding, because the grid's columns are created from the table
        ' when it is bound.
        ConfNums.DataSource = newtable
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
        ' Colours are set cell by cell: text colour from the company label in column 3, background
        ' from the sale type in column 4, with j 0 to 9 covering all ten columns. A row whose
        ' company cell is empty matches none of the labels and keeps the default colour.
        For i = 0 To ConfNums.RowCount - 1
            If (ConfNums.Item(3, i).Value = "موبينيل") Then
                For j = 0 To 9
                    ConfNums.Item(j, i).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf (ConfNums.Item(3, i).Value = "فودافون") Then
                For j = 0 To 9
                    ConfNums.Item(j, i).Style.ForeColor = Color.Red
                Next
            ElseIf (ConfNums.Item(3, i).Value = "اتصالات") Then
                For j = 0 To 9
                    ConfNums.Item(j, i).Style.ForeColor = Color.DarkGreen
                Next
            End If
            If (ConfNums.Item(4, i).Value = "قطاعى") Then
                For j = 0 To 9
                    ConfNums.Item(j, i).Style.BackColor = Color.PaleGoldenrod
                Next
            End If
        Next
        ' DoEvents lets the form repaint, since the loaders and the port probes all run on the UI
        ' thread.
        Application.DoEvents()
    End Sub
#End Region

#Region "Fault Done Numbers"

    ''' <summary>
    ''' Same pipeline as GetConfirmedNumbers, but reads FaultDone rows dated today and shows the
    ''' rsms field in the last column, which is widened to 250 to fit it.
    ''' </summary>
    Private Sub GetFaultNumbers()
        Dim i, j As Int32
        Dim newtable As DataTable = New DataTable("temp")

        newtable.Columns.Add("الرقم")
        newtable.Columns.Add("المبلغ", GetType(Double))
        newtable.Columns.Add("الاسم")
        newtable.Columns.Add("الشركة")
        newtable.Columns.Add("العملية")
        newtable.Columns.Add("الوقت")
        newtable.Columns.Add("التاريخ")
        newtable.Columns.Add("رقم الفاتورة")
        newtable.Columns.Add("مسلسل")
        newtable.Columns.Add("رد الشركة")
        ' Only failures dated today are listed. Date.Today goes into the #...# date literal in
        ' month/day/year form, independent of the current culture.
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT  * FROM FaultDone where edate = #" & Date.Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#")
        If objDataTabletemp.Rows.Count > 0 Then
            For i = 0 To objDataTabletemp.Rows.Count - 1
                Dim newrow As DataRow = newtable.NewRow
                newrow.Item(0) = objDataTabletemp.Rows(i).Item("etel")
                newrow.Item(1) = objDataTabletemp.Rows(i).Item("emony")
                newrow.Item(2) = objDataTabletemp.Rows(i).Item("ename")
                If Val(objDataTabletemp.Rows(i).Item("kcode")) = 1 Then
                    newrow.Item(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(i).Item("kcode")) = 2 Then
                    newrow.Item(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(i).Item("kcode")) = 3 Then
                    newrow.Item(3) = "اتصالات"
                End If
                If objDataTabletemp.Rows(i).Item("etype") = 2 Then
                    newrow.Item(4) = "جملة"
                Else
                    newrow.Item(4) = "قطاعى"
                End If
                newrow.Item(5) = objDataTabletemp.Rows(i).Item("etime")
                newrow.Item(6) = Format(objDataTabletemp.Rows(i).Item("edate"), "yyyy/MM/dd")
                newrow.Item(7) = objDataTabletemp.Rows(i).Item("enum")
                newrow.Item(8) = objDataTabletemp.Rows(i).Item("KID")
                ' The last column takes rsms here, where the other two grids show ecode.
                newrow.Item(9) = objDataTabletemp.Rows(i).Item("rsms")
                newtable.Rows.Add(newrow)
                newrow = Nothing
            Next
        End If
        ErrorNums.DataSource = newtable
        ErrorNums.Columns(0).Width = 180
        ErrorNums.Columns(1).Width = 70
        ErrorNums.Columns(2).Width = 150
        ErrorNums.Columns(3).Width = 100
        ErrorNums.Columns(4).Width = 80
        ErrorNums.Columns(5).Width = 120
        ErrorNums.Columns(6).Width = 120
        ErrorNums.Columns(7).Width = 100
        ErrorNums.Columns(8).Width = 80
        ErrorNums.Columns(9).Width = 250
        For i = 0 To ErrorNums.RowCount - 1
            If (ErrorNums.Item(3, i).Value = "موبينيل") Then
                For j = 0 To 9
                    ErrorNums.Item(j, i).Style.ForeColor = Color.DarkOrange
                Next
            ElseIf (ErrorNums.Item(3, i).Value = "فودافون") Then
                For j = 0 To 9
                    ErrorNums.Item(j, i).Style.ForeColor = Color.Red
                Next
            ElseIf (ErrorNums.Item(3, i).Value = "اتصالات") Then
                For j = 0 To 9
                    ErrorNums.Item(j, i).Style.ForeColor = Color.DarkGreen
                Next
            End If
            If (ErrorNums.Item(4, i).Value = "قطاعى") Then
                For j = 0 To 9
                    ErrorNums.Item(j, i).Style.BackColor = Color.PaleGoldenrod
                Next
            End If
        Next
        Application.DoEvents()
    End Sub
#End Region

#Region "Wanted Numbers"

    ''' <summary>
    ''' Same pipeline for every row of wantednums, with wider time and date columns and lighter
    ''' orange and green text than the other two grids.
    ''' </summary>
    Private Sub GetWantedNumbers()
        Dim i, j As Int32
        Dim newtable As DataTable = New DataTable("temp")

        newtable.Columns.Add("الرقم")
        newtable.Columns.Add("المبلغ", GetType(Double))
        newtable.Columns.Add("الاسم")
        newtable.Columns.Add("الشركة")
        newtable.Columns.Add("العملية")
        newtable.Columns.Add("الوقت")
        newtable.Columns.Add("التاريخ")
        newtable.Columns.Add("رقم الفاتورة")
        newtable.Columns.Add("مسلسل")
        newtable.Columns.Add("الكود")
        objDataTabletemp = objDataSHN.QueryDatabase("SELECT  * FROM wantednums ")
        If objDataTabletemp.Rows.Count > 0 Then
            For i = 0 To objDataTabletemp.Rows.Count - 1
                Dim newrow As DataRow = newtable.NewRow
                newrow.Item(0) = objDataTabletemp.Rows(i).Item("etel")
                newrow.Item(1) = objDataTabletemp.Rows(i).Item("emony")
                newrow.Item(2) = objDataTabletemp.Rows(i).Item("ename")
                If Val(objDataTabletemp.Rows(i).Item("kcode")) = 1 Then
                    newrow.Item(3) = "موبينيل"
                ElseIf Val(objDataTabletemp.Rows(i).Item("kcode")) = 2 Then
                    newrow.Item(3) = "فودافون"
                ElseIf Val(objDataTabletemp.Rows(i).Item("kcode")) = 3 Then
                    newrow.Item(3) = "اتصالات"
                End If
                If objDataTabletemp.Rows(i).Item("etype") = 2 Then
                    newrow.Item(4) = "جملة"
                Else
                    newrow.Item(4) = "قطاعى"
                End If
                newrow.Item(5) = objDataTabletemp.Rows(i).Item("etime")
                newrow.Item(6) = Format(objDataTabletemp.Rows(i).Item("edate"), "yyyy/MM/dd")
                newrow.Item(7) = objDataTabletemp.Rows(i).Item("enum")
                newrow.Item(8) = objDataTabletemp.Rows(i).Item("KID")
                newrow.Item(9) = objDataTabletemp.Rows(i).Item("ecode")
                newtable.Rows.Add(newrow)
                newrow = Nothing
            Next
        End If
        WantedNums.DataSource = newtable
        WantedNums.Columns(0).Width = 180
        WantedNums.Columns(1).Width = 70
        WantedNums.Columns(2).Width = 150
        WantedNums.Columns(3).Width = 100
        WantedNums.Columns(4).Width = 80
        WantedNums.Columns(5).Width = 150
        WantedNums.Columns(6).Width = 150
        WantedNums.Columns(7).Width = 100
        WantedNums.Columns(8).Width = 80
        WantedNums.Columns(9).Width = 80
        For i = 0 To WantedNums.RowCount - 1
            If (WantedNums.Item(3, i).Value = "موبينيل") Then
                For j = 0 To 9
                    WantedNums.Item(j, i).Style.ForeColor = Color.Orange
                Next
            ElseIf (WantedNums.Item(3, i).Value = "فودافون") Then
                For j = 0 To 9
                    WantedNums.Item(j, i).Style.ForeColor = Color.Red
                Next
            ElseIf (WantedNums.Item(3, i).Value = "اتصالات") Then
                For j = 0 To 9
                    WantedNums.Item(j, i).Style.ForeColor = Color.Green
                Next
            End If
            If (WantedNums.Item(4, i).Value = "قطاعى") Then
                For j = 0 To 9
                    WantedNums.Item(j, i).Style.BackColor = Color.PaleGoldenrod
                Next
            End If
        Next
        Application.DoEvents()
    End Sub
#End Region

#Region "Refresing Networks"

    ''' <summary>
    ''' Reads signal quality from the modem on PortN with the standard AT+CSQ query and writes it
    ''' into PBtemp. It borrows SP1, so an open SP1 is closed first; the function returns True on
    ''' every path, including when the port fails and the Catch only closes it.
    ''' </summary>
    Private Function SetCsqOFModem(ByVal PortN As String, ByVal PBtemp As ProgressBar) As Boolean
        Dim v As String
        Dim kk As String
        Dim jj As Integer
        Try

            If SP1.IsOpen Then
                SP1.Close()
            End If
            ' PortName is changed only while SP1 is closed, because a SerialPort cannot be renamed
            ' while open.
            SP1.PortName = PortN
            If Not (SP1.IsOpen) Then
                SP1.Open()
            End If
            SP1.WriteLine("AT+CSQ" & vbCr)
            ' The reply is read after a fixed 400 ms wait; ReadExisting returns only what has
            ' arrived by then, so a slower reply is missed and the bar stays unchanged.
            Thread.Sleep(400)
            v = SP1.ReadExisting
            jj = InStr(v, "+CSQ:")
            If jj = 0 Then
            Else
                ' The two characters after "+CSQ: " are taken as the reading, e.g. "+CSQ: 17,99"
                ' gives "17" and so 17, while "+CSQ: 9,99" gives "9," which Val reads as 9. A
                ' value outside 0 to 30, such as 99, leaves the bar as it was.
                kk = Mid(v, jj + 6, 2)
                If Val(kk) >= 0 And Val(kk) <= 30 Then
                    PBtemp.Value = Val(kk)
                End If
            End If
            If SP1.IsOpen Then
                SP1.Close()
            End If
        Catch
            If SP1.IsOpen Then
                SP1.Close()
            End If
        End Try
        Application.DoEvents()
        Return True
    End Function


#Region "Refresh Networks"
    ''' <summary>
    ''' Rediscovers the modems and rebinds the three dedicated ports. Under On Error Resume Next,
    ''' any statement here that fails is skipped rather than raised.
    ''' </summary>
    Private Sub RefreshNets()
        On Error Resume Next
        TS1.Text = "تم البدأ فى التحديث للشبكات"
        ' "#" means no port found; every later step tests the labels against it, so all three must
        ' be reset before the search starts.
        lblM.Text = "#"
        lblV.Text = "#"
        lblE.Text = "#"
        lblmLogo.Visible = False
        lblvLogo.Visible = False
        lbleLogo.Visible = False
        lblM.Visible = False
        lblV.Visible = False
        lblE.Visible = False
        PM.Visible = False
        PV.Visible = False
        PE.Visible = False
        btnCkBalance.Visible = False
        btnValueE.Visible = False
        Application.DoEvents()

        ' ComAutoF 1 selects device discovery; any other value probes the three configured COM
        ' numbers instead.
        If ComAutoF = 1 Then
            TryToConnect()
        Else
            TryToConnectManual()
        End If

        ' When no modem was recognised, the message shown depends on OpenState, and End then stops
        ' the whole application.
        If lblM.Text = "#" And lblV.Text = "#" And lblE.Text = "#" Then
            If OpenState = 3 Then
                MsgBox("لا يوجد اى مودم متصل بالجهاز راجع التوصيل للفلاشات", MsgBoxStyle.Critical, "نجم المبيعات")
            Else
                MsgBox("قم بتركيب المودم الخاص بكم ورقمة" & vbCrLf & IMStand, MsgBoxStyle.Critical, "نجم المبيعات")
            End If
            End
        End If
        ' Unless OpenState is 3, at least one found modem must report an IMEI containing IMStand,
        ' or the application ends here.
        If OpenState <> 3 Then
            If Not (Getpasscodefromall()) Then
                MsgBox("قم بتركيب المودم الخاص بكم ورقمة" & vbCrLf & IMStand, MsgBoxStyle.Critical, "نجم المبيعات")
                End
            End If
        End If
        ConnectAllModems()
        Application.DoEvents()
        If SP1.IsOpen Then
            SP1.Close()
        End If


        TS1.Text = "تم الانتهاء من تحديث الشبكات بنجاح"

    End Sub

#Region "Connect All Modems"
    ''' <summary>
    ''' Opens SPM, SPV and SPE on the ports recorded in lblM, lblV and lblE. All four ports are
    ''' closed first, so that none still holds a COM port another needs and each PortName can be
    ''' changed; a label still at "#" leaves its port closed.
    ''' </summary>
    Private Sub ConnectAllModems()
        If SP1.IsOpen Then
            SP1.Close()
        End If
        If SPM.IsOpen Then
            SPM.Close()
        End If
        If SPV.IsOpen Then
            SPV.Close()
        End If
        If SPE.IsOpen Then
            SPE.Close()
        End If
        If lblM.Text <> "#" Then
            SPM.PortName = lblM.Text
            If Not (SPM.IsOpen) Then
                SPM.Open()
            End If
        End If
        If lblV.Text <> "#" Then
            SPV.PortName = lblV.Text
            If Not (SPV.IsOpen) Then
                SPV.Open()
            End If
        End If
        If lblE.Text <> "#" Then
            SPE.PortName = lblE.Text
            If Not (SPE.IsOpen) Then
                SPE.Open()
            End If
        End If
        Application.DoEvents()
    End Sub
#End Region

#Region "GetPassword From All"
    ''' <summary>
    ''' Tries the found modems in the order lblV, lblM, lblE and returns True as soon as one passes
    ''' ckmefromall; it returns False when none was found or none passes.
    ''' </summary>
    Private Function Getpasscodefromall() As Boolean
        Dim OK As Boolean = False
        If lblV.Text <> "#" Then OK = ckmefromall(lblV.Text)
        If OK Then Return True
        If lblM.Text <> "#" Then OK = ckmefromall(lblM.Text)
        If OK Then Return True
        If lblE.Text <> "#" Then OK = ckmefromall(lblE.Text)
        If OK Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Asks the modem on port EE for its IMEI with AT+CGSN and passes when the reply contains
    ''' IMStand. With OpenState 3 it passes without opening the port.
    ''' </summary>
    Private Function ckmefromall(ByVal EE As String) As Boolean
        If OpenState = 3 Then
            Return True
        End If
        If SP1.IsOpen Then
            SP1.Close()
        End If
        SP1.PortName = EE
        If Not (SP1.IsOpen) Then
            SP1.Open()
        End If
        SP1.WriteLine("AT+CGSN" & vbCr)
        Application.DoEvents()
        Thread.Sleep(300)
        Dim S2A As String = SP1.ReadExisting
        Dim j As Integer = 0
        ' The query is sent up to five more times, 200 ms apart, before giving up through L0; both
        ' exits close SP1 so the next probe can rename it.
        While Not (S2A.Contains(IMStand))
            SP1.WriteLine("AT+CGSN" & vbCr)
            Thread.Sleep(200)
            S2A = SP1.ReadExisting
            Application.DoEvents()
            j = j + 1
            If j > 4 Then GoTo L0
        End While
        If SP1.IsOpen Then
            SP1.Close()
        End If
        Return True
L0:
        If SP1.IsOpen Then
            SP1.Close()
        End If
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Finds modem COM ports through WMI, scanning Win32_PnPEntity device names for either of two
    ''' fixed interface names and probing each match.
    ''' </summary>
    Private Sub TryToConnect()
        ' On Error Resume Next means a failing WMI call or probe skips that statement instead of
        ' stopping the scan.
        On Error Resume Next
        Dim WholeText As String
        WholeText = ""
        Dim TempStr As String
        Dim manegement As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_PnPEntity")
        Dim collection As ManagementObjectCollection = manegement.Get
        Dim obj As ManagementObject
        For Each obj In collection
            If CType(obj.Properties("name").Value, String).Contains("HUAWEI Mobile Connect - 3G PC UI Interface") Then
                WholeText = CType(obj.Properties("name").Value, String)
                TempStr = WholeText
                ' Removing the fixed name, the parentheses and the spaces leaves only the port
                ' name, e.g. a name ending in " (COM7)" yields "COM7".
                TempStr = TempStr.Replace("HUAWEI Mobile Connect - 3G PC UI Interface", "")
                TempStr = TempStr.Replace("(", "")
                TempStr = TempStr.Replace(")", "")
                TempStr = TempStr.Replace(" ", "")
                TryToConnectThisModem(TempStr)
                ' The scan stops early once all three network labels hold a port.
                If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then
                    Exit For
                End If
            End If
            If CType(obj.Properties("name").Value, String).Contains("Vodafone Mobile Broadband Secondary Port Modem (Huawei)") Then
                WholeText = CType(obj.Properties("name").Value, String)
                TempStr = WholeText
                TempStr = TempStr.Replace("Vodafone Mobile Broadband Secondary Port Modem (Huawei)", "")
                TempStr = TempStr.Replace("(", "")
                TempStr = TempStr.Replace(")", "")
                TempStr = TempStr.Replace(" ", "")
                TryToConnectThisModem(TempStr)
                If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then
                    Exit For
                End If
            End If
        Next
        manegement.Dispose()
        Application.DoEvents()
        If SP1.IsOpen Then
            SP1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Probes the three configured COM numbers, e.g. ComMF 4 becomes "COM4". Each probe sorts its
    ''' modem by IMSI, so a configured number can fill any of the three labels, whatever its
    ''' variable is called.
    ''' </summary>
    Private Sub TryToConnectManual()
        TryToConnectThisModem("COM" & ComMF.ToString)
        Application.DoEvents()
        TryToConnectThisModem("COM" & ComVF.ToString)
        Application.DoEvents()
        TryToConnectThisModem("COM" & comEF.ToString)
        If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then
            Exit Sub
        End If
        Application.DoEvents()
        If SP1.IsOpen Then
            SP1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Identifies the network of the modem on Eport from the IMSI prefix returned by AT+CIMI,
    ''' records the port in the matching label, shows that network's controls and reads its signal
    ''' into the matching bar. A port that fails to open or answer jumps to L0; an unrecognised
    ''' reply leaves every label unchanged.
    ''' </summary>
    Private Sub TryToConnectThisModem(ByVal Eport As String)
        On Error GoTo L0
        Dim PortN As String = Eport
        Dim jj As Integer
        Dim S2A As String
        Dim kk As String
        If SP1.IsOpen Then
            SP1.Close()
        End If
        SP1.PortName = PortN
        If Not (SP1.IsOpen) Then
            SP1.Open()
        End If
        SP1.WriteLine("AT+CIMI" & vbCr)
        Application.DoEvents()
        Thread.Sleep(300)
        S2A = SP1.ReadExisting
        ' The code must begin a line of the reply, so it is matched only at the start of the IMSI.
        If ImsiStartsWith(S2A, "60201") Then ''This is the Modem for MobiNil

            lblM.Text = PortN
            lblmLogo.Visible = True
            lblM.Visible = True
            PM.Visible = True
            chkM.Visible = True
            chkM.Checked = True
            Call SP1.WriteLine("AT+CSQ" & vbCr)
            Thread.Sleep(300)
            S2A = SP1.ReadExisting
            jj = InStr(S2A, "+CSQ:")

            If jj = 0 Then
            Else
                kk = Mid(S2A, jj + 6, 2)
                If Val(kk) >= 0 And Val(kk) <= 30 Then
                    PM.Value = Val(kk)
                End If
            End If
        ElseIf ImsiStartsWith(S2A, "60203") Then ''This is the Modem for Etislat
            lblE.Text = PortN
            lbleLogo.Visible = True
            lblE.Visible = True
            PE.Visible = True
            btnValueE.Visible = True
            chkE.Visible = True
            chkE.Checked = True
            Call SP1.WriteLine("AT+CSQ" & vbCr)
            Thread.Sleep(300)
            S2A = SP1.ReadExisting
            jj = InStr(S2A, "+CSQ:")
            If jj = 0 Then
            Else
                kk = Mid(S2A, jj + 6, 2)
                If Val(kk) >= 0 And Val(kk) <= 30 Then
                    PE.Value = Val(kk)
                End If
            End If
        ElseIf ImsiStartsWith(S2A, "60202") Then ''This is the Modem for Vodafone
            lblV.Text = PortN
            lblvLogo.Visible = True
            lblV.Visible = True
            PV.Visible = True
            btnCkBalance.Visible = True
            chkV.Visible = True
            chkV.Checked = True
            Call SP1.WriteLine("AT+CSQ" & vbCr)
            Thread.Sleep(300)
            S2A = SP1.ReadExisting
            jj = InStr(S2A, "+CSQ:")
            If jj = 0 Then
            Else
                kk = Mid(S2A, jj + 6, 2)
                If Val(kk) >= 0 And Val(kk) <= 30 Then
                    PV.Value = Val(kk)
                End If
            End If
        Else
        End If

        ' This configuration command is sent to every port that got this far, whether or not its
        ' IMSI matched a network.
        SP1.WriteLine("AT^SYSCFG=2,2,3FFFFFFF,2,4" & vbCr)
        Application.DoEvents()
        Thread.Sleep(150)
' Normal and error paths both end here, so SP1 is closed before the next probe renames it.
L0:
        If SP1.IsOpen Then
            SP1.Close()
        End If
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Blanks the labels that show the details of the current charge.
    ''' </summary>
    Private Sub ClearAllBoxs()
        lblNum.Text = ""
        lblCMony.Text = ""
        lblCtime.Text = ""
        lblCDate.Text = ""
        lblCBnum.Text = ""
        lblCClient.Text = ""
        lblKID.Text = ""
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' End terminates the whole process, so closing this form closes the application, not just this
    ''' window.
    ''' </summary>
    Private Sub frmCharge_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub

    ''' <summary>
    ''' The modem search runs first and may end the program before any grid loads; the fault grid is
    ''' not loaded here, only through btnReadNums. Timer1 starts only when OpenState is 3.
    ''' </summary>
    Private Sub frmCharge_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
        RefreshNets()
        GetWantedNumbers()
        GetConfirmedNumbers()
        ' ReadSmsCount and CurrTimeVV are set back to 0 on each load.
        ReadSmsCount = 0
        lblSheft.Text = CurrSheeft
        CurrTimeVV = 0
        If OpenState = 3 Then
            Timer1.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Reloads all three grids, each through a fresh database query, including the fault grid that
    ''' Load skips.
    ''' </summary>
    Public Sub btnReadNums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadNums.Click
        GetWantedNumbers()
        GetConfirmedNumbers()
        GetFaultNumbers()
    End Sub
End Class
