Imports Microsoft.Win32
''' <summary>
''' Configures the sales application: a license code, three encoded numbers, a type flag, a maximum
''' amount, and the serial ports of three modems. On load, Reset opens the CData database in the
''' data folder, and then getUsbCodes fills the controls from the epasst and todaysarch tables, so
''' Reset must run first. Each save button writes one epasst row chosen by its eid. btnSaveCom
''' updates every todaysarch row, or inserts one if the table is empty. Auto-detect probes the
''' serial ports with AT commands and fills the port boxes, which the user then saves. Closing or
''' disposing the form ends the whole process.
''' </summary>
Public Class frmSetup
    ''' <summary>
    ''' Database handle created by Reset and used by every query and update on this form.
    ''' </summary>
    Dim objData As CData
    ''' <summary>
    ''' Scratch table that getUsbCodes and btnSaveCom reuse for each query result.
    ''' </summary>
    Dim objDataTabletemp As DataTable
    ''' <summary>
    ''' Set to False on load and to True after each successful epasst save; btnSaveCom does not set
    ''' it.
    ''' </summary>
    Dim Donechange As Boolean

    '************(Start Serial Part) *********************************
    Private Sub TryToGetModemsMobinil()

        ' The whole probe runs under Resume Next, so a port that fails to open or write is skipped
        ' line by line instead of aborting the scan.
        On Error Resume Next

        Dim s As String, result1 As String
        Dim i As Integer
        Dim QQS(100) As String
        Dim aaa, aa, aaaa

        lblConnect.Text = "Geting COMS ..."
        ' Everything below runs on the UI thread between Thread.Sleep calls, so DoEvents is what
        ' lets the label repaint.
        Application.DoEvents()

        If My.Computer.Ports.SerialPortNames.Count > 0 Then
            ' aaa keeps the last valid index; QQS holds at most 101 names.
            aaa = My.Computer.Ports.SerialPortNames.Count - 1
            For Counter = 0 To aaa
                QQS(Counter) = My.Computer.Ports.SerialPortNames.Item(Counter)
            Next
        End If

        If SP1.IsOpen Then SP1.Close()

        ' Clearing the boxes first means a fresh scan replaces saved values, and each "= empty"
        ' test below lets only the first matching port claim a box.
        txtMcom.Text = ""
        txtVcom.Text = ""
        txtEcom.Text = ""

        ' Ports are scanned from the last name down to the first, so when two ports match the same
        ' code, the higher-indexed one wins.
        For i = aaa To 0 Step -1
            s = QQS(i)
            If SP1.IsOpen Then SP1.Close()
            SP1.PortName = s

            If Not SP1.IsOpen Then SP1.Open()

            ' Standard AT commands: enable caller-line presentation, turn echo on, then ask for
            ' the SIM's IMSI; the sleeps give the modem time to answer before ReadExisting drains
            ' the buffer.
            SP1.WriteLine("AT+CLIP=1" & vbCr)
            System.Threading.Thread.Sleep(300)
            SP1.WriteLine("ATE1" & vbCr)
            System.Threading.Thread.Sleep(300)
            SP1.WriteLine("AT+CIMI" & vbCr)
            Application.DoEvents()
            System.Threading.Thread.Sleep(500)

            result1 = SP1.ReadExisting
            If Len(result1) > 0 Then
                ' InStr returns 0 when the prefix is absent; otherwise the five characters
                ' starting there select which box this port fills.
                aa = InStr(result1, "6020")
                If aa = 0 Then
                Else
                    aaaa = Mid(result1, aa, 5)

                    If (aaaa = "60201") And (txtMcom.Text = "") Then

                        ' Dials and hangs up repeatedly, up to 16 times here and 11 in the other
                        ' branches, until the response contains one of the listed status words;
                        ' the port is recorded whether or not a word was seen.
                        For aa = 0 To 15
                            lblConnect.Text = "Trying " & QQS(i)
                            Application.DoEvents()
                            SP1.WriteLine("ATD01000000000;" & vbCr)
                            System.Threading.Thread.Sleep(200)
                            SP1.WriteLine("AT+CHUP" & vbCr)
                            System.Threading.Thread.Sleep(300)

                            result1 = SP1.ReadExisting
                            If result1.Length > 0 Then
                                If result1.Contains("BOOT") Then Exit For
                                If result1.Contains("RSSI") Then Exit For
                                If result1.Contains("ORIG:") Then Exit For
                                If result1.Contains("CONF:") Then Exit For
                                If result1.Contains("CEND:") Then Exit For
                            End If
                        Next

                        ' Only the number is stored, e.g. "COM7" becomes "7", which btnSaveCom
                        ' later reads with Val.
                        txtMcom.Text = QQS(i).Replace("COM", "")

                    ElseIf (aaaa = "60203") And (txtEcom.Text = "") Then

                        For aa = 0 To 10

                            lblConnect.Text = "Trying " & QQS(i)
                            Application.DoEvents()
                            SP1.WriteLine("ATD01000000000;" & vbCr)
                            System.Threading.Thread.Sleep(200)
                            SP1.WriteLine("AT+CHUP" & vbCr)
                            System.Threading.Thread.Sleep(300)
                            result1 = SP1.ReadExisting
                            If result1.Length > 0 Then
                                If result1.Contains("BOOT") Then Exit For
                                If result1.Contains("RSSI") Then Exit For
                                If result1.Contains("ORIG:") Then Exit For
                                If result1.Contains("CONF:") Then Exit For
                                If result1.Contains("CEND:") Then Exit For
                            End If
                        Next

                        txtEcom.Text = QQS(i).Replace("COM", "")

                    ElseIf (aaaa = "60202") And (txtVcom.Text = "") Then

                        For aa = 0 To 10

                            lblConnect.Text = "Trying " & QQS(i)
                            SP1.WriteLine("ATD01000000000;" & vbCr)
                            System.Threading.Thread.Sleep(200)
                            SP1.WriteLine("AT+CHUP" & vbCr)
                            System.Threading.Thread.Sleep(300)
                            Application.DoEvents()

                            result1 = SP1.ReadExisting
                            If result1.Length > 0 Then

                                If result1.Contains("BOOT") Then Exit For
                                If result1.Contains("RSSI") Then Exit For
                                ' This branch waits for "NO CARRIER", where the other two wait for
                                ' "ORIG:".
                                If result1.Contains("NO CARRIER") Then Exit For
                                If result1.Contains("CONF:") Then Exit For
                                If result1.Contains("CEND:") Then Exit For

                            End If
                        Next

                        txtVcom.Text = QQS(i).Replace("COM", "")

                    End If

                End If

            End If


        Next

        ' Leaves the port closed so the next scan or another component can open it.
        If SP1.IsOpen Then SP1.Close()

    End Sub
    '************(End Serial Part) *********************************
    Private Sub Reset()
        On Error Resume Next

        ' The database path is relative to the executable's folder; under Resume Next, a failed
        ' construction leaves objData as it was.
        objData = New CData(System.Windows.Forms.Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub
    Private Sub getUsbCodes()
        On Error Resume Next

        ' Rows are read by position, so the table needs at least six rows in the order the save
        ' handlers' eids imply: Rows(4) carries the eid 5 type flag and Rows(5) the eid 6 amount.
        ' With fewer rows, Resume Next skips the failing lines.
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  epasst ")

        If objDataTabletemp.Rows.Count > 0 Then
            txtUsbCode.Items.Add(objDataTabletemp.Rows(0).Item("epass"))

            ' 1 selects RB1; any other stored value selects RB2, matching the 1/0 that btnSaveType
            ' writes.
            If objDataTabletemp.Rows(4).Item("epass") = 1 Then
                RB1.Checked = True
            Else
                RB2.Checked = True
            End If

            txtMaxMony.Text = objDataTabletemp.Rows(5).Item("epass")

        End If


        'todaysarch


        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  todaysarch ")
        If objDataTabletemp.Rows.Count > 0 Then

            ' enum 1 means fixed ports (RB50, boxes disabled); any other value loads the three
            ' saved port numbers into the boxes.
            If objDataTabletemp.Rows(0).Item("enum") = 1 Then
                RB50.Checked = True
            Else
                RB51.Checked = True
                txtVcom.Text = objDataTabletemp.Rows(0).Item("evodnet")
                txtMcom.Text = objDataTabletemp.Rows(0).Item("emobnet")
                txtEcom.Text = objDataTabletemp.Rows(0).Item("eetsnet")
            End If


        End If

    End Sub
    ''' <summary>
    ''' Applies InvertHexString3 once, then Encode7Bit twice, each step feeding the next.
    ''' </summary>
    Private Function encodeUsb(ByVal ee As String) As String
        On Error Resume Next

        Dim eee As String
        Dim eeee As String
        Dim eeeee As String

        eee = InvertHexString3(ee)
        eeee = Encode7Bit(eee)
        eeeee = Encode7Bit(eeee)

        encodeUsb = eeeee

    End Function
    Private Function encodeUsbGGG(ByVal ee As String) As String
        On Error Resume Next

        Dim eeee As String

        eeee = Encode7Bit(ee)

        encodeUsbGGG = eeee

    End Function
    ''' <summary>
    ''' Runs the same helpers in reverse order to encodeUsb: Decode7Bit twice, then
    ''' InvertHexString3.
    ''' </summary>
    Private Function decodeUsb(ByVal ee As String) As String
        On Error Resume Next


        Dim eee As String
        Dim eeee As String
        Dim eeeee As String

        eee = Decode7Bit(ee)
        eeee = Decode7Bit(eee)
        eeeee = InvertHexString3(eeee)

        decodeUsb = eeeee

    End Function
    Private Function ChkEncoded(ByVal HexString As String) As String
        On Error Resume Next

        Dim lLen As Integer

        Dim lHexByte As String
        Dim E As String

        E = ""
        lHexByte = ""

        For lLen = HexString.Length - 1 To 0 Step -1
            lHexByte = HexString.Substring(lLen, 1)

            If (Val(lHexByte) >= 0 And Val(lHexByte) <= 9) Then

            Else
                Return (False)

            End If
        Next

        ChkEncoded = True

    End Function
    Private Sub SetvalueTOReg(ByVal EEx As String)
        Dim EPKey As Microsoft.Win32.RegistryKey
        Dim EPKey1 As Microsoft.Win32.RegistryKey
        ' OpenSubKey returns Nothing when a key is absent, and with no error handler here the
        ' following call then raises an exception to the caller.
        EPKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Networks")
        EPKey1 = EPKey.OpenSubKey("ipx", True)
        EPKey1.SetValue("ipxc", EEx)
    End Sub
    Private Sub frmSetup_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        End
    End Sub
    Private Sub frmSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub
    Private Sub frmSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub
    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
        getUsbCodes()
        Donechange = False
    End Sub
    Private Sub btnSaveUsb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveUsb.Click

        If txtUsbCode.Text.Trim = "YOUR_MASTER_CODE" Then

            Dim QQ As String

            ' The master-code path stores Encode7Bit of "  2  " (padded with two spaces each side)
            ' in the eid 7 row and in the registry, then ends the application.
            QQ = "2"

            QQ = encodeUsbGGG("  " & QQ & "  ")

            objData.DatabaseCommand("update  epasst set epass = '" & QQ & "' where  eid = 7 ")

            SetvalueTOReg(QQ)
            End

        End If

        ' Codes longer than 15 characters carry a two-character checksum at the end. For an
        ' 18-character code, GetChecksum runs on the first 16 characters and must equal the last
        ' 2.
        If txtUsbCode.Text.Trim.Length > 15 Then

            Dim xroot1, root1 As String

            xroot1 = txtUsbCode.Text.Trim.Substring(0, txtUsbCode.Text.Trim.Length - 2)
            root1 = txtUsbCode.Text.Trim.Substring(txtUsbCode.Text.Trim.Length - 2, 2)

            Dim cumchkx As String
            cumchkx = GetChecksum(xroot1)

            If cumchkx <> root1 Then
                MsgBox("الشفرة خطء", MsgBoxStyle.Critical, "نجم المبيعات")
            Else
                ' Single quotes are doubled so they survive the concatenated SQL literal.
                objData.DatabaseCommand("update  epasst set epass = '" & txtUsbCode.Text.Trim.Replace("'", "''") & "' where  eid = 1 ")
                Donechange = True
                MsgBox("OK", MsgBoxStyle.Information, "نجم المبيعات")
            End If
        Else
            MsgBox("الشفرة خطء", MsgBoxStyle.Critical, "نجم المبيعات")
        End If
    End Sub
    Private Sub btnSaveM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveM.Click
        ' At least two characters are required; the stored value is Encode7Bit of the trimmed
        ' text, in the eid 2 row here, 3 for V and 4 for E.
        If txtPassM.Text.Trim.Length > 1 Then
            objData.DatabaseCommand("update  epasst set epass = '" & Encode7Bit(txtPassM.Text.Trim) & "' where  eid = 2 ")
            Donechange = True
            MsgBox("OK", MsgBoxStyle.Information, "نجم المبيعات")
        Else
            MsgBox("الرقم خطء", MsgBoxStyle.Critical, "نجم المبيعات")
        End If
    End Sub
    Private Sub btnSaveV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveV.Click
        If txtPassV.Text.Trim.Length > 1 Then
            objData.DatabaseCommand("update  epasst set epass = '" & Encode7Bit(txtPassV.Text.Trim) & "' where  eid = 3 ")
            Donechange = True
            MsgBox("OK", MsgBoxStyle.Information, "نجم المبيعات")
        Else
            MsgBox("الرقم خطء", MsgBoxStyle.Critical, "نجم المبيعات")
        End If
    End Sub
    Private Sub btnSaveE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveE.Click
        If txtPassE.Text.Trim.Length > 1 Then
            objData.DatabaseCommand("update  epasst set epass = '" & Encode7Bit(txtPassE.Text.Trim) & "' where  eid = 4 ")
            Donechange = True
            MsgBox("OK", MsgBoxStyle.Information, "نجم المبيعات")
        Else
            MsgBox("الرقم خطء", MsgBoxStyle.Critical, "نجم المبيعات")
        End If
    End Sub
    Private Sub btnSaveType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveType.Click
        Dim fff As Integer
        If RB1.Checked Then
            fff = 1
        Else
            fff = 0
        End If
        ' Writes 1 for RB1 and 0 otherwise, the values getUsbCodes reads back from the fifth row.
        objData.DatabaseCommand("update  epasst set epass = '" & fff & "' where  eid = 5 ")
        Donechange = True
        MsgBox("OK", MsgBoxStyle.Information, "نجم المبيعات")
    End Sub
    Private Sub btnSaveMaxMony_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveMaxMony.Click
        ' The length test rejects one-character amounts, so "5" is refused but "50" is saved.
        If txtMaxMony.Text.Trim.Length > 1 Then
            objData.DatabaseCommand("update  epasst set epass = '" & txtMaxMony.Text.Trim.Replace("'", "''") & "' where  eid = 6 ")
            Donechange = True
            MsgBox("OK", MsgBoxStyle.Information, "نجم المبيعات")
        Else
            MsgBox("الرقم خطء", MsgBoxStyle.Critical, "نجم المبيعات")
        End If
    End Sub
    Private Sub btnNewPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewPeriod.Click
        frmDelB4Date.ShowDialog()
    End Sub
    Private Sub btnSaveCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveCom.Click
        Dim fff As Integer

        If RB50.Checked Then
            fff = 1
        Else
            fff = 2
        End If

        ' The table is treated as holding one settings row: the update has no WHERE clause and
        ' touches every row, and an insert happens only when the table is empty.
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  todaysarch ")

        If objDataTabletemp.Rows.Count > 0 Then
            ' Val turns each box into a number; an empty box becomes 0 and "7" becomes 7, so
            ' unquoted numeric SQL is built.
            objData.DatabaseCommand("update  todaysarch set enum =  " & fff & " ,evodnet = " & Val(txtVcom.Text) & " ,eetsnet = " & Val(txtEcom.Text) & " ,emobnet = " & Val(txtMcom.Text))
        Else
            Dim zz As String
            zz = "Insert Into todaysarch "
            zz = zz & "(enum,evodnet,eetsnet,emobnet)"
            zz = zz & "Values ("
            zz = zz & fff & ", "
            zz = zz & Val(txtVcom.Text) & ", "
            zz = zz & Val(txtEcom.Text) & ", "
            zz = zz & Val(txtMcom.Text) & " ) "
            objData.DatabaseCommand(zz)
        End If
        MsgBox("OK", MsgBoxStyle.Information, "نجم المبيعات")
    End Sub
    Private Sub RB50_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB50.CheckedChanged
        ' Fixed mode locks the port boxes and auto-detect; RB51_CheckedChanged re-enables them.
        If RB50.Checked Then
            txtVcom.Enabled = False
            txtMcom.Enabled = False
            txtEcom.Enabled = False
            btnAutoDetect.Enabled = False
        End If
    End Sub
    Private Sub RB51_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB51.CheckedChanged
        If RB51.Checked Then
            txtVcom.Enabled = True
            txtMcom.Enabled = True
            txtEcom.Enabled = True
            btnAutoDetect.Enabled = True
        End If
    End Sub
    Private Sub btnAutoDetect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoDetect.Click
        TryToGetModemsMobinil()
        lblConnect.Text = "Oky"
    End Sub
End Class
