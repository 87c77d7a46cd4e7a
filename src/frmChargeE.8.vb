' Detects which serial modems are attached, identifies each one by the IMSI prefix it returns to
' AT+CIMI, and binds the matches to the fixed port objects SPM, SPV and SPE. SP1 is a shared probe
' port: it is reopened on each candidate port and closed again after every probe. Labels lblM,
' lblV and lblE hold the state that links the steps. Each holds "#" until a modem is found and
' then holds its port name, and later code reads them to choose which ports to open. Balance
' queries send USSD over AT+CUSD and poll the port until a known reply marker appears or the poll
' limit runs out. The remaining handlers filter key input, choose a network from a number prefix
' and open other forms.
Imports System.Data.OleDb
Imports System.Management

Partial Public Class frmChargeE
    Inherits Form

    ''' <summary>
    ''' Reads signal strength from the modem on PortN into PBtemp. It returns True on every path,
    ''' including when the port fails, so callers cannot use the result to tell success from
    ''' failure.
    ''' </summary>
    Private Function SetCsqOFModem(ByVal PortN As String, ByVal PBtemp As ProgressBar) As Boolean
        Try
            ' SerialPort throws if PortName is changed while the port is open, so the port is
            ' closed before it is renamed.
            If SP1.IsOpen = True Then SP1.Close()
            SP1.PortName = PortN
            If SP1.IsOpen = False Then
                SP1.Open()
            End If
            SP1.WriteLine("AT+CSQ" & Chr(13))

            ' The read is not synchronised with the reply. Anything that arrives after this fixed
            ' 400 ms wait is missed, and the value is left unchanged.
            System.Threading.Thread.Sleep(400)
            Dim A As String = SP1.ReadExisting()
            Dim CSQE As Integer = InStr(A, "+CSQ:")
            Dim CSQ As String
            If CSQE = 0 Then
            Else
                ' The start offset skips the six characters "+CSQ: ". For example, "+CSQ: 17,99"
                ' gives "17" and Val returns 17. A one-digit reply such as "+CSQ: 5,99" gives
                ' "5,", and Val still returns 5.
                CSQ = Mid(A, CSQE + 6, 2)
                ' Under the AT+CSQ standard, 99 means unknown and 31 is the top level, so only
                ' readings from 0 to 30 are assigned.
                If Val(CSQ) >= 0 And Val(CSQ) <= 30 Then
                    PBtemp.Value = Val(CSQ)
                End If
            End If
            If SP1.IsOpen = True Then SP1.Close()
        Catch
            If SP1.IsOpen = True Then SP1.Close()
        End Try
        Application.DoEvents()
        Return True
    End Function
    ''' <summary>
    ''' Hides all per-network controls, runs detection, and ends the process if nothing usable is
    ''' found. On success it opens the per-network ports. With On Error Resume Next, any failing
    ''' statement is skipped and the next one runs.
    ''' </summary>
    Private Sub RefreshNets()
        On Error Resume Next
        TS1.Text = "تم البدأ فى التحديث للشبكات"
        ' "#" is the not-found marker. Detection overwrites it with a port name, and every later
        ' check compares against it.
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
        btnSmsE.Visible = False
        btnSmsV.Visible = False
        btnSmsM.Visible = False
        Application.DoEvents()
        ' ComAutoF = 1 selects discovery through Windows device names. Any other value probes the
        ' three configured COM numbers.
        If ComAutoF = 1 Then
            Call TryToConnect()
        Else
            Call TryToConnectManual()
        End If
        If lblM.Text = "#" And lblV.Text = "#" And lblE.Text = "#" Then
            ' The End statement that follows terminates the whole application, not just this form.
            ' OpenState = 3 only changes which message is shown first.
            If OpenState = 3 Then
                MsgBox("لا يوجد اى مودم متصل بالجهاز راجع التوصيل للفلاشات", vbCritical + MsgBoxStyle.MsgBoxRight, "نجم المبيعات")
            Else
                MsgBox("قم بتركيب المودم الخاص بكم ورقمة" & vbCrLf & IMStand, vbCritical + MsgBoxStyle.MsgBoxRight, "نجم المبيعات")
            End If

            End
        End If

        ' Outside OpenState 3, at least one detected modem must answer AT+CGSN with text that
        ' contains IMStand. Otherwise the application ends.
        If OpenState <> 3 Then
            If Getpasscodefromall() = False Then
                MsgBox("قم بتركيب المودم الخاص بكم ورقمة" & vbCrLf & IMStand, vbCritical + MsgBoxStyle.MsgBoxRight, "نجم المبيعات")
                End
            End If
        End If
        Call ConnectAllModems()
        Application.DoEvents()
        ' Detection can leave SP1 open on the last probed port. Closing it here frees that port.
        If SP1.IsOpen = True Then
            SP1.Close()
        End If
        TS1.Text = "تم الانتهاء من تحديث الشبكات بنجاح"
    End Sub
    ''' <summary>
    ''' Closes every port first, including SP1, because a COM port can be held by only one open
    ''' handle. Then it opens each per-network port whose label holds a port name. Ports left at "#"
    ''' stay closed, and the balance and SMS handlers rely on this.
    ''' </summary>
    Private Sub ConnectAllModems()
        If SP1.IsOpen = True Then SP1.Close()
        If SPM.IsOpen = True Then SPM.Close()
        If SPV.IsOpen = True Then SPV.Close()
        If SPE.IsOpen = True Then SPE.Close()

        If lblM.Text <> "#" Then
            SPM.PortName = lblM.Text
            If SPM.IsOpen = False Then
                SPM.Open()
            End If
        End If
        If lblV.Text <> "#" Then
            SPV.PortName = lblV.Text
            If SPV.IsOpen = False Then
                SPV.Open()
            End If
        End If
        If lblE.Text <> "#" Then
            SPE.PortName = lblE.Text
            If SPE.IsOpen = False Then
                SPE.Open()
            End If
        End If
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Tries V first, then M, then E, and stops at the first modem that passes ckmefromall. A label
    ''' still at "#" is skipped, and A keeps its earlier False value.
    ''' </summary>
    Private Function Getpasscodefromall() As Boolean
        Dim A As Boolean = False
        If lblV.Text <> "#" Then
            A = ckmefromall(lblV.Text)
        End If
        If A = True Then
            Return True
        End If

        If lblM.Text <> "#" Then
            A = ckmefromall(lblM.Text)
        End If

        If A = True Then
            Return True
        End If

        If lblE.Text <> "#" Then
            A = ckmefromall(lblE.Text)
        End If

        If A = True Then
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Returns True without touching the port when OpenState = 3. Otherwise it sends AT+CGSN and
    ''' checks whether the reply contains IMStand.
    ''' </summary>
    Private Function ckmefromall(ByVal EE As String) As Boolean
        If OpenState = 3 Then
            Return True
        End If

        If SP1.IsOpen = True Then SP1.Close()
        SP1.PortName = EE
        If SP1.IsOpen = False Then
            SP1.Open()
        End If
        SP1.WriteLine("AT+CGSN" & Chr(13))

        Application.DoEvents()
        System.Threading.Thread.Sleep(300)
        Dim A As String = SP1.ReadExisting
        Dim i As Integer = 0
        ' Allows at most five resends of 200 ms each after the first 300 ms read. On the fifth
        ' failure the port is closed and False is returned, so the worst case is about 1.3 s per
        ' port.
        While A.Contains(IMStand) = False
            SP1.WriteLine("AT+CGSN" & Chr(13))
            System.Threading.Thread.Sleep(200)
            A = SP1.ReadExisting
            Application.DoEvents()
            i = i + 1
            If i >= 5 Then
                If SP1.IsOpen = True Then SP1.Close()
                Return False
            End If
        End While
        If SP1.IsOpen = True Then SP1.Close()
        Return True

    End Function
    ''' <summary>
    ''' Enumerates Plug and Play devices through WMI and probes each device whose name matches one
    ''' of two modem interface names. The COM port name is recovered from the device name.
    ''' </summary>
    Private Sub TryToConnect()
        On Error Resume Next

        Dim n As String
        Dim WTM As String = ""
        Dim EE As String

        Dim driveQuery As New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_PnPEntity")
        Dim results As System.Management.ManagementObjectCollection

        results = driveQuery.Get

        For Each Mj As System.Management.ManagementObject In results
            If Mj.Properties("name").Value.Contains("HUAWEI Mobile Connect - 3G PC UI Interface") Then
                WTM = Mj.Properties("name").Value
                n = WTM
                ' Removing the known name, the parentheses and the spaces leaves only the port
                ' name. For example, a name ending in " (COM7)" becomes "COM7".
                n = n.Replace("HUAWEI Mobile Connect - 3G PC UI Interface", "")
                n = n.Replace("(", "")
                n = n.Replace(")", "")
                n = n.Replace(" ", "")
                EE = n
                Call TryToConnectThisModem(EE)

                ' Stops scanning once all three networks have a port. Otherwise every matching
                ' device is probed, and a later match for the same network overwrites the earlier
                ' port.
                If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then
                    Exit For
                End If

            End If

            ' A second device-name pattern is handled the same way, so modems that register under
            ' either name are found.
            If Mj.Properties("name").Value.Contains("Vodafone Mobile Broadband Secondary Port Modem (Huawei)") Then
                WTM = Mj.Properties("name").Value
                n = WTM
                n = n.Replace("Vodafone Mobile Broadband Secondary Port Modem (Huawei)", "")
                n = n.Replace("(", "")
                n = n.Replace(")", "")
                n = n.Replace(" ", "")
                EE = n
                Call TryToConnectThisModem(EE)

                If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then
                    Exit For
                End If

            End If
        Next

        ' ManagementObjectCollection and ManagementObjectSearcher both hold WMI resources, so both
        ' are disposed once the scan is done.
        If Not results Is Nothing Then
            results.Dispose()
        End If
        driveQuery.Dispose()

        Application.DoEvents()
        If SP1.IsOpen = True Then
            SP1.Close()
        End If

    End Sub
    ''' <summary>
    ''' Probes the three configured COM numbers in a fixed order. Which label a port ends up in
    ''' depends on the IMSI the modem reports, not on which setting held its number.
    ''' </summary>
    Private Sub TryToConnectManual()

        Call TryToConnectThisModem("COM" & ComMF.ToString())
        Application.DoEvents()

        Call TryToConnectThisModem("COM" & ComVF.ToString())
        Application.DoEvents()

        Call TryToConnectThisModem("COM" & comEF.ToString())

        ' When all three are found, this returns before the close below runs. SP1 has already been
        ' closed by TryToConnectThisModem in that case.
        If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then
            Exit Sub
        End If
        Application.DoEvents()
        If SP1.IsOpen = True Then
            SP1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens SP1 on Eport, asks for the IMSI, and assigns the port to one network by prefix. It
    ''' then reads that modem's signal level into the matching control. If no prefix matches,
    ''' nothing changes.
    ''' </summary>
    Private Sub TryToConnectThisModem(ByVal Eport As String)
        ' Any failure, such as a missing or busy port, jumps to L0. The port is still closed
        ' there, and the labels keep their previous values.
        On Error GoTo L0
        Dim EE As String = Eport
        If SP1.IsOpen = True Then
            SP1.Close()
        End If

        SP1.PortName = EE
        If SP1.IsOpen = False Then
            SP1.Open()
        End If
        SP1.WriteLine("AT+CIMI" & Chr(13))

        Application.DoEvents()
        System.Threading.Thread.Sleep(300)
        Dim A As String = SP1.ReadExisting()
        Dim CSQa As String
        Dim CSQE As Integer

        ' Prefixes are tested in the order M, E, V, and the first match wins. ImsiStartsWith
        ' receives the raw reply, echo and all.
        If ImsiStartsWith(A, "60201") Then
            lblM.Text = EE
            lblmLogo.Visible = True
            lblM.Visible = True
            PM.Visible = True
            chkM.Visible = True
            chkM.Checked = True
            btnSmsM.Visible = True
            ' Uses the same offset-6 parse and 0–30 range check as SetCsqOFModem, but with a 300
            ' ms wait.
            SP1.WriteLine("AT+CSQ" & Chr(13))

            System.Threading.Thread.Sleep(300)
            A = SP1.ReadExisting()
            CSQE = InStr(A, "+CSQ:")
            If CSQE <> 0 Then
                CSQa = Mid(A, CSQE + 6, 2)
                If Val(CSQa) >= 0 And Val(CSQa) <= 30 Then
                    PM.Value = Val(CSQa)
                End If
            End If
        Else
            If ImsiStartsWith(A, "60203") Then
                lblE.Text = EE
                lbleLogo.Visible = True
                lblE.Visible = True
                PE.Visible = True
                btnValueE.Visible = True
                btnSmsE.Visible = True
                chkE.Visible = True
                chkE.Checked = True
                SP1.WriteLine("AT+CSQ" & Chr(13))

                System.Threading.Thread.Sleep(300)
                A = SP1.ReadExisting()
                CSQE = InStr(A, "+CSQ:")
                If CSQE <> 0 Then
                    CSQa = Mid(A, CSQE + 6, 2)
                    If Val(CSQa) >= 0 And Val(CSQa) <= 30 Then
                        PE.Value = Val(CSQa)
                    End If
                End If
            Else
                If ImsiStartsWith(A, "60202") Then
                    lblV.Text = EE
                    lblvLogo.Visible = True
                    lblV.Visible = True
                    PV.Visible = True
                    btnCkBalance.Visible = True
                    chkV.Visible = True
                    chkV.Checked = True
                    btnSmsV.Visible = True
                    SP1.WriteLine("AT+CSQ" & Chr(13))

                    System.Threading.Thread.Sleep(300)
                    A = SP1.ReadExisting()
                    CSQE = InStr(A, "+CSQ:")
                    If CSQE <> 0 Then
                        CSQa = Mid(A, CSQE + 6, 2)
                        If Val(CSQa) >= 0 And Val(CSQa) <= 30 Then
                            PV.Value = Val(CSQa)
                        End If
                    End If
                End If
            End If
        End If
' Both the normal path and the error path end here, so SP1 never stays open on the probed port.
L0:
        If SP1.IsOpen = True Then
            SP1.Close()
        End If

    End Sub

    ''' <summary>
    ''' End ends the whole process whenever this form closes, however the close is triggered.
    ''' </summary>
    Private Sub frmCharges_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub
    ''' <summary>
    ''' Detection runs before the number grids and company list load. RefreshNets may end the
    ''' application, in which case nothing later runs.
    ''' </summary>
    Private Sub frmChargeE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Reset()
        Call RefreshNets()
        Call GetConfirmedNumbers()
        Call LoadAllComps()
        ReadSmsCount = 0
        lblSheft.Text = CurrSheeft
        ' Timer1 is enabled only in OpenState 3. In every other state it keeps its designer
        ' setting.
        If OpenState = 3 Then
            Timer1.Enabled = True
        End If
    End Sub
    Public Sub btnReadNums_Click(sender As Object, e As EventArgs) Handles btnReadNums.Click
        Call GetConfirmedNumbers()
        Call GetFaultNumbers()


    End Sub
    ''' <summary>
    ''' Before charging, it queries any balance that reads as zero for a checked network. If the
    ''' balance is still zero afterward, that network is unchecked. Val("#") and Val("") are both 0,
    ''' so an unknown balance also triggers a query.
    ''' </summary>
    Private Sub btnOKCharge_Click(sender As Object, e As EventArgs) Handles btnOKCharge.Click
        If Val(lblBalanceV.Text) = 0 And chkV.Checked Then
            Call btnCkBalance_Click(sender, e)
            If Val(lblBalanceV.Text) = 0 Then
                MsgBox("رصيد فودافون صفر حاول قراءة الرصيد", vbCritical, "نجم المبيعات")
                chkV.Checked = False
            End If

        End If
        If Val(lblBalanceE.Text) = 0 And chkE.Checked Then
            Call btnValueE_Click(sender, e)

            If Val(lblBalanceE.Text) = 0 Then
                MsgBox("رصيد اتصالات صفر حاول قراءة الرصيد", vbCritical, "نجم المبيعات")
                chkE.Checked = False
            End If
        End If

        CancelCharge = 0
        btnOKCharge.Enabled = False
        ' Each confirmed row is charged by its column-0 value. The DoEvents call lets a click on
        ' btnCancelCharge run and set CancelCharge to -1, which is checked after each row.
        For i As Integer = 0 To ConfNums.RowCount - 1
            Call chargethisRow(ConfNums(0, i).Value)
            Application.DoEvents()
            If CancelCharge = -1 Then
                Exit For
            End If

        Next
        Call GetConfirmedNumbers()
        Call GetFaultNumbers()
        Application.DoEvents()

        ' Counts completed charge runs. On the eighth run the counter resets and the SMS read
        ' handler runs automatically.
        ReadSmsCount = ReadSmsCount + 1
        If ReadSmsCount >= 8 Then
            ReadSmsCount = 0
            Call btnReadSMSs_Click(sender, e)
        End If

        btnOKCharge.Enabled = True
    End Sub

    Private Sub btnCancelCharge_Click(sender As Object, e As EventArgs) Handles btnCancelCharge.Click
        CancelCharge = -1
    End Sub

    ''' <summary>
    ''' Clears messages only on the networks whose logo is visible, meaning the ones detection
    ''' assigned a port to.
    ''' </summary>
    Private Sub btnClearSms_Click(sender As Object, e As EventArgs) Handles btnClearSms.Click
        If lblmLogo.Visible = True Then
            Call cLEARaLLSMS(SPM)
        End If

        If lblvLogo.Visible = True Then
            Call cLEARaLLSMS(SPV)
        End If

        If lbleLogo.Visible = True Then
            Call cLEARaLLSMS(SPE)
        End If
    End Sub

    Private Sub btnReadSMSs_Click(sender As Object, e As EventArgs) Handles btnReadSMSs.Click
        lblCSNum.Text = ""
        lblCSMony.Text = ""
        lblInfoRet.Text = ""
        lblSmsC.Text = ""
        lblSmsCE.Text = ""
        ' btnOKCharge resets the counter at 8. This reset at 10 only takes effect when the counter
        ' reaches 10 by some other route.
        If ReadSmsCount >= 10 Then
            ReadSmsCount = 0
        End If

        If lblmLogo.Visible = True Then
            Call ReadSMSMobinil()
        End If

        If lblvLogo.Visible = True Then
            Call ReadSMSVoda()
        End If

        If lbleLogo.Visible = True Then
            Call ReadSMSE()
        End If

    End Sub

    ''' <summary>
    ''' Sets up text-mode SMS on SPV, sends a balance USSD, and polls for the reply. On success
    ''' lblBalanceV receives the number. If no balance is read, lblBalanceV is left as "#".
    ''' </summary>
    Private Sub btnCkBalance_Click(sender As Object, e As EventArgs) Handles btnCkBalance.Click
        btnCkBalance.Enabled = False
        Dim txtbuff As String
        Dim str As String
        Dim sze As Double

        lblBalanceV.Text = ""
        SPV.WriteLine("AT+CMGF=1" & Chr(13))
        System.Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CNMI=1,1,0,0,0" & Chr(13))
        System.Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CPMS=""SM""" & Chr(13))
        System.Threading.Thread.Sleep(150)
        ' This read only drains the replies to the setup commands, so they do not mix with the
        ' USSD reply that follows.
        txtbuff = SPV.ReadExisting
        Application.DoEvents()

        txtInfo.Text = "جارى الاستعلام عن الرصيد" & vbCrLf & txtInfo.Text

        Application.DoEvents()

        ' ChargePassV is inserted into the USSD string as plain text. The last parameter, 15, is
        ' the data coding scheme sent with the request.
        SPV.WriteLine("AT+CUSD=1,""*666*6*" & ChargePassV & "#"",15" & Chr(13))
        System.Threading.Thread.Sleep(500)
        txtbuff = ""
        ' Polls 16 times at 500 ms, about 8 s, and keeps appending to txtbuff. A reply split
        ' across reads is therefore matched once its remaining part arrives.
        For i As Integer = 0 To 15
            System.Threading.Thread.Sleep(500)
            txtbuff = txtbuff & SPV.ReadExisting
            If txtbuff.Contains("+CUSD: 0,") Then
                Dim itr As Integer = txtbuff.IndexOf("+CUSD: 0,")
                ' "+CUSD: 0," has nine characters, so the offset of 10 also skips the character
                ' after the comma. The text from there up to the next comma is taken as the
                ' encoded reply.
                Dim reply As String = txtbuff.Substring(itr + 10, txtbuff.Length - itr - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim()
                itr = reply.IndexOf(",")
                ' No comma means the reply has not fully arrived yet, so polling continues with
                ' the buffer kept.
                If itr < 0 Then Continue For
                Dim Numus As String = reply.Substring(0, itr).Trim.Trim(Chr(34)).Trim(",").Trim(Chr(34))
                ' The bytes from StrToByteArray are decoded as UTF-16 big-endian. The resulting
                ' text is searched for fixed marker phrases.
                Dim bArr As Byte() = StrToByteArray(Numus.Trim(Chr(34)).Trim(",").Trim(Chr(34)))

                str = System.Text.Encoding.BigEndianUnicode.GetString(bArr)
                If str.Contains("لا يمكن اتمام طلبكم") Then
                    txtInfo.Text = "الشحن على الطاير متوقف الان" & vbCrLf & txtInfo.Text
                    Exit For
                End If

                If str.Contains("eTopUP:") Then
                    itr = str.IndexOf("eTopUP:")
                    ' The offset 7 is the length of "eTopUP:". Val reads the leading number that
                    ' follows. For example, "eTopUP: 250.5 LE" gives 250.5.
                    sze = Val(str.Substring(itr + 7, str.Length - itr - 7).Trim(Chr(34)))
                    lblBalanceV.Text = sze
                    Application.DoEvents()
                    btnCkBalance.Enabled = True
                    Exit Sub
                End If

                If str.Contains("صيدك للشحن عالطائر هو") Then
                    itr = str.IndexOf("عالطائر هو")
                    ' The marker searched here is ten characters long. The offset 11 skips it plus
                    ' the separator after it, and Val then reads the amount.
                    sze = Val(str.Substring(itr + 11, str.Length - itr - 11).Trim(Chr(34)))
                    lblBalanceV.Text = sze
                    Application.DoEvents()
                    btnCkBalance.Enabled = True
                    Exit Sub
                End If
            End If
            ' Under the USSD standard, status 2 means the network ended the session. The loop
            ' sends a modem configuration command and asks the user to retry instead of waiting
            ' any longer.
            If txtbuff.Contains("+CUSD: 2") Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
                SPV.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & Chr(13))
                System.Threading.Thread.Sleep(300)
                txtInfo.Text = "اعد المحاولة مرة اخرى " & vbCrLf & txtInfo.Text
                Exit For

            End If
            Application.DoEvents()

        Next
        If lblBalanceV.Text = "" Then
            lblBalanceV.Text = "#"
        End If

        Application.DoEvents()
        btnCkBalance.Enabled = True


    End Sub

    ''' <summary>
    ''' Follows the same sequence as btnCkBalance_Click on SPE, with two differences. The request
    ''' passes through Encode7Bit, and after a successful read the loop exits instead of the method
    ''' returning.
    ''' </summary>
    Private Sub btnValueE_Click(sender As Object, e As EventArgs) Handles btnValueE.Click
        btnValueE.Enabled = False
        Dim txtbuff As String
        Dim bar As String
        lblBalanceE.Text = ""
        SPE.WriteLine("AT+CMGF=1" & Chr(13))
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" & Chr(13))
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=""SM""" & Chr(13))
        System.Threading.Thread.Sleep(150)
        txtbuff = SPE.ReadExisting
        Application.DoEvents()

        txtInfo.Text = "جارى الاستعلام عن الرصيد" & vbCrLf & txtInfo.Text

        Application.DoEvents()
        Dim D1 As String = "*344*2*" & ChargePassE & "#"
        D1 = Encode7Bit(D1)
        bar = "AT+CUSD=1,""" & D1 & """,15"
        SPE.WriteLine(bar & Chr(13))
        System.Threading.Thread.Sleep(500)
        Application.DoEvents()
        Dim str As String
        txtbuff = ""
        ' Allows 41 polls of 500 ms, about 20.5 s, before giving up.
        For i As Integer = 0 To 40
            System.Threading.Thread.Sleep(500)
            txtbuff = txtbuff & SPE.ReadExisting
            If txtbuff.Contains("+CUSD: 0,") Then
                Dim itr As Integer = txtbuff.IndexOf("+CUSD: 0,")
                Dim reply As String = txtbuff.Substring(itr + 10, txtbuff.Length - itr - 10).Trim.Trim("o").Trim(vbCrLf).Trim(vbCr).Trim()

                itr = reply.IndexOf(",")
                If itr < 0 Then Continue For
                Dim Numus As String = reply.Substring(0, itr).Trim.Trim(Chr(34)).Trim(",").Trim(Chr(34))
                ' The still-encoded reply is compared against a fixed string before decoding. A
                ' match is reported as no reply.
                If Numus.Contains("D5E99438D4819C6F90BC0C67E74166F9BB0D2A4E9B4517") Then
                    txtInfo.Text = "USSDC: No reply from ESME" & vbCrLf & txtInfo.Text
                    lblInfoRet.Text = "USSDC: No reply from ESME"
                    Exit For
                End If
                Dim sze As Double
                Dim bArr As Byte() = StrToByteArray(Numus.Trim(Chr(34)).Trim(",").Trim(Chr(34)))

                str = System.Text.Encoding.BigEndianUnicode.GetString(bArr)

                If str.Contains("لا يمكن ") Then
                    txtInfo.Text = "الشحن على الهواء متوقف الان" & vbCrLf & txtInfo.Text
                    Exit For
                End If

                If str.Contains("رصيدك المتبقي") Then
                    itr = str.IndexOf("المتبقي")
                    ' The offset is the length of the searched word plus one separator character.
                    ' Val then reads the leading amount.
                    sze = Val(str.Substring(itr + 8, str.Length - itr - 8).Trim(Chr(34)))
                    lblBalanceE.Text = sze
                    Application.DoEvents()
                    Exit For
                End If
            End If
            If txtbuff.Contains("+CUSD: 2") Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
                SPE.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & Chr(13))
                System.Threading.Thread.Sleep(300)
                txtInfo.Text = "اعد المحاولة مرة اخرى " & vbCrLf & txtInfo.Text
                Exit For

            End If
            Application.DoEvents()

        Next
        If lblBalanceE.Text = "" Then
            lblBalanceE.Text = "#"
        End If

        Application.DoEvents()
        btnValueE.Enabled = True

    End Sub


    ''' <summary>
    ''' Both the content and the cell double-click events are bound here. A double-click in any of
    ''' the first four columns copies column 8 of that row into lblRet01.
    ''' </summary>
    Private Sub ErrorNums_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles ErrorNums.CellContentDoubleClick, ErrorNums.CellDoubleClick
        If e.ColumnIndex < 4 Then
            lblRet01.Text = ErrorNums(8, e.RowIndex).Value
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until a row has been chosen. After the return, it reloads both grids.
    ''' </summary>
    Private Sub btnRet01_Click(sender As Object, e As EventArgs) Handles btnRet01.Click
        If lblRet01.Text.Length <= 0 Then Exit Sub
        Call ReturnToConfirmed(lblRet01.Text, 1)
        Call btnReadNums_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A form that was never shown, or was closed, has no handle, so it is shown. One that is
    ''' already open is brought to the front.
    ''' </summary>
    Private Sub btnEXcharge2_Click(sender As Object, e As EventArgs) Handles btnEXcharge2.Click
        If frmAddChargeIN.IsHandleCreated = False Then
            frmAddChargeIN.Show()
        Else
            frmAddChargeIN.BringToFront()
        End If
    End Sub

    Private Sub btnRepSms_Click(sender As Object, e As EventArgs) Handles btnRepSms.Click
        If frmAnalyser.IsHandleCreated = False Then
            frmAnalyser.Show()
        Else
            frmAnalyser.BringToFront()
        End If
    End Sub

    Private Sub btnRepChargs_Click(sender As Object, e As EventArgs) Handles btnRepChargs.Click
        If frmAnalyser2.IsHandleCreated = False Then
            frmAnalyser2.Show()
        Else
            frmAnalyser2.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' Acts only when lblDelKid holds a positive number. That number is passed to DelconfirmedNum
    ''' with mode 0, and the label is cleared afterward.
    ''' </summary>
    Private Sub btnDelConfAll_Click(sender As Object, e As EventArgs) Handles btnDelConfAll.Click

        If Val(lblDelKid.Text) > 0 Then
            Call DelconfirmedNum(Val(lblDelKid.Text), 0)
            Call GetConfirmedNumbers()
            lblDelKid.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same as btnRet01_Click except that mode 0 is used and the chosen value is cleared afterward.
    ''' </summary>
    Private Sub btnDelAll_Click(sender As Object, e As EventArgs) Handles btnDelAll.Click
        If lblRet01.Text.Length <= 0 Then Exit Sub
        Call ReturnToConfirmed(lblRet01.Text, 0)
        Call btnReadNums_Click(sender, e)
        lblRet01.Text = ""
    End Sub

    Private Sub txtNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumber.KeyPress
        On Error Resume Next
        ' Enter moves to the amount field only once exactly 11 digits are entered. Otherwise Enter
        ' falls into the filter below and is dropped.
        If Asc(e.KeyChar) = vbKeyReturn And txtNumber.Text.Length = 11 Then
            txtEmony.Focus()
            Exit Sub
        End If
        ' Code 8 is backspace. Any other non-digit is replaced with Chr(0), which stops the key
        ' from reaching the text box.
        If Asc(e.KeyChar) <> 8 Then
            'if our característica is not a number then ignore it.
            If Asc(e.KeyChar) < Asc("0") OrElse Asc(e.KeyChar) > Asc("9") Then
                e.KeyChar = Chr(0)
            End If
        End If
    End Sub

    Private Sub txtNumber_LostFocus(sender As Object, e As EventArgs) Handles txtNumber.LostFocus
        On Error Resume Next
        ' Looks up the client name only if none is shown yet. Clearing the number down to one
        ' character, in TextChanged, resets the name so the next lookup can run.
        If lblClientName.Text = "" And txtNumber.Text.Length = 11 Then
            lblClientName.Text = GetClientName(txtNumber.Text)
        End If

    End Sub


    Private Sub txtNumber_TextChanged(sender As Object, e As EventArgs) Handles txtNumber.TextChanged
        On Error Resume Next
        If txtNumber.Text.Length <= 1 Then
            lblClientName.Text = ""
        End If
        ' The first three digits choose the network radio button: "012" selects RBM, "010" RBV and
        ' "011" RBE. Any other prefix leaves the current selection unchanged.
        If txtNumber.Text.Length >= 3 Then

            If txtNumber.Text.Substring(0, 3) = "012" Then
                RBM.Checked = True
                RBV.Checked = False
                RBE.Checked = False
            Else
                If txtNumber.Text.Substring(0, 3) = "010" Then
                    RBM.Checked = False
                    RBV.Checked = True
                    RBE.Checked = False
                Else
                    If txtNumber.Text.Substring(0, 3) = "011" Then
                        RBM.Checked = False
                        RBV.Checked = False
                        RBE.Checked = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub txtEcode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEcode.KeyPress
        On Error Resume Next
        ' Enter loads client data, and focus moves to the name field only if some phone numbers
        ' were found.
        If Asc(e.KeyChar) = vbKeyReturn Then
            Call GetClientData()
            If lstTelNums.Items.Count > 0 Then
                txtEname.Focus()
            End If
            Exit Sub
        End If
        If Asc(e.KeyChar) <> 8 Then
            'if our característica is not a number then ignore it.
            If Asc(e.KeyChar) < Asc("0") OrElse Asc(e.KeyChar) > Asc("9") Then
                e.KeyChar = Chr(0)
            End If
        End If
    End Sub

    Private Sub txtTelNum_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next
        ' Enter runs the search, and then Enter itself is dropped by the digit filter below, since
        ' code 13 is not a digit.
        If Asc(e.KeyChar) = vbKeyReturn Then
            Call btnSearch_Click(sender, e)

        End If
        If Asc(e.KeyChar) <> 8 Then
            'if our característica is not a number then ignore it.
            If Asc(e.KeyChar) < Asc("0") OrElse Asc(e.KeyChar) > Asc("9") Then
                e.KeyChar = Chr(0)
            End If
        End If
    End Sub

End Class
