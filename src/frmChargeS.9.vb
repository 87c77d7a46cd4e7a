Imports System.Management

Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result is True whether or not a reading was made. Every failure is caught and leaves SP1
    ''' closed.
    ''' </summary>
    Private Function SetCsqOFModem(ByVal PortN As String, ByVal PBtemp As ProgressBar) As Boolean
        Try
            If SP1.IsOpen Then SP1.Close()
            SP1.PortName = PortN
            If SP1.IsOpen = False Then SP1.Open()
            SP1.WriteLine("AT+CSQ" & vbCr)
            ' ReadExisting returns only what has arrived within 400 ms. A slower reply leaves the
            ' bar as it was.
            System.Threading.Thread.Sleep(400)
            Dim rasp As String = SP1.ReadExisting
            Dim in1 As Integer = InStr(rasp, "+CSQ:")
            If in1 <> 0 Then
                Dim Md As String = Mid(rasp, in1 + 6, 2)
                If Val(Md) >= 0 And Val(Md) <= 30 Then PBtemp.Value = Val(Md)
            End If
            If SP1.IsOpen Then SP1.Close()
        Catch
            If SP1.IsOpen Then SP1.Close()
        End Try
        Application.DoEvents()
        Return True
    End Function

    Private Sub RefreshNets()
        ' try to refresh all modems and open it to work with
        On Error Resume Next

        TS1.Text = "تم البدأ فى التحديث للشبكات"
        lblM.Text = "#" : lblV.Text = "#" : lblE.Text = "#"
        lblmLogo.Visible = False : lblvLogo.Visible = False : lbleLogo.Visible = False
        lblM.Visible = False : lblV.Visible = False : lblE.Visible = False
        PM.Visible = False : PV.Visible = False : PE.Visible = False
        btnCkBalance.Visible = False : btnValueE.Visible = False
        btnSmsE.Visible = False : btnSmsV.Visible = False : btnSmsM.Visible = False
        Application.DoEvents()

        If publicdic.ComAutoF = 1 Then
            ' this function will work if we are using USSD Com ports
            ' all ports that connect will be in lblM,lblv,lblE
            ' auto connect for 3 modems
            TryToConnect()   ' this is first try to connect
        Else
            ' Manual ports and ports connected at same time for all of them
            Me.TryToConnectManual()
        End If


        ' check if all netowrks dont connected then stope the projected 
        If lblM.Text = "#" And lblV.Text = "#" And lblE.Text = "#" Then
            ' End stops the whole process here, so nothing after this runs when no slot was
            ' filled.
            If publicdic.OpenState = 3 Then
                MsgBox("لا يوجد اى مودم متصل بالجهاز راجع التوصيل للفلاشات", vbCritical, "برنامج الشحن")
            Else
                MsgBox("قم بتركيب المودم الخاص بكم ورقمة" & vbCrLf & publicdic.IMStand, vbCritical, "برنامج الشحن")
            End If
            End
        End If

        If publicdic.OpenState <> 3 Then
            If Getpasscodefromall() = False Then
                MsgBox("قم بتركيب المودم الخاص بكم ورقمة" & vbCrLf & publicdic.IMStand, vbCritical, "برنامج الشحن")
                End
            End If
        End If


        ' close the com ports after i will open it with send and recive data procedure
        ' closing ussd ports will be in the end of this function
        ConnectAllModems()   ' connect all ports that opned in port as functions to work with

        Application.DoEvents()
        If SP1.IsOpen Then SP1.Close()
        TS1.Text = "تم الانتهاء من تحديث الشبكات بنجاح"
    End Sub

    Private Sub ConnectAllModems()

        ' SP1 may still hold one of the modem ports from probing. A COM port can be opened by only
        ' one SerialPort at a time, so every port is closed before the slots reopen their own.
        If SP1.IsOpen Then SP1.Close()
        If SPM.IsOpen Then SPM.Close()
        If SPV.IsOpen Then SPV.Close()
        If SPE.IsOpen Then SPE.Close()

        If lblM.Text <> "#" Then
            SPM.PortName = lblM.Text
            If SPM.IsOpen = False Then SPM.Open()
        End If

        If lblV.Text <> "#" Then
            SPV.PortName = lblV.Text
            If SPV.IsOpen = False Then SPV.Open()
        End If

        If lblE.Text <> "#" Then
            SPE.PortName = lblE.Text
            If SPE.IsOpen = False Then SPE.Open()
        End If
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Ports are checked in the order V, M, E. The first modem that passes ends the search, so the
    ''' others are never queried.
    ''' </summary>
    Private Function Getpasscodefromall() As Boolean
        Dim FoundIt As Boolean = False
        If lblV.Text <> "#" Then FoundIt = ckmefromall(lblV.Text)
        If FoundIt = True Then Return True

        If lblM.Text <> "#" Then FoundIt = ckmefromall(lblM.Text)
        If FoundIt = True Then Return True

        If lblE.Text <> "#" Then FoundIt = ckmefromall(lblE.Text)
        If FoundIt = True Then Return True
        Return False
    End Function

    Private Function ckmefromall(ByVal EE As String) As Boolean
        ' With OpenState 3 the serial check is skipped and any connected modem is accepted.
        If publicdic.OpenState = 3 Then Return True
        If SP1.IsOpen Then SP1.Close()
        SP1.PortName = EE
        If SP1.IsOpen = False Then SP1.Open()
        SP1.WriteLine("AT+CGSN" & vbCr)
        Application.DoEvents()
        System.Threading.Thread.Sleep(300)
        Dim rably As String = SP1.ReadExisting
        Dim Ik As Integer = 0
        ' This resends AT+CGSN up to 5 more times at 200 ms. The modem passes only if its reply
        ' contains publicdic.IMStand, so the worst case is about 1.3 s per port.
        While rably.Contains(publicdic.IMStand) = False
            SP1.WriteLine("AT+CGSN" & vbCr)
            System.Threading.Thread.Sleep(200)
            rably = SP1.ReadExisting
            Application.DoEvents()
            Ik += 1
            If Ik >= 5 Then GoTo mkfun
        End While
        If SP1.IsOpen Then SP1.Close()
        Return True
mkfun:
        If SP1.IsOpen Then SP1.Close()
        Return False
    End Function

    Private Sub TryToConnect()
        On Error Resume Next
        Dim userName As String = ""
        Dim pureusername As String = ""
        Dim mTelPort As String
        Dim moc As ManagementObjectCollection
        Dim mos As ManagementObjectSearcher = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_PnPEntity")
        moc = mos.Get()
        For Each mo As ManagementObject In moc
            ' WMI names end with the port in brackets, e.g. "... Interface (COM5)". Removing the
            ' fixed text, the brackets and the spaces leaves "COM5".
            If CStr(mo.Properties("name").Value).Contains("HUAWEI Mobile Connect - 3G PC UI Interface") Then
                userName = CStr(mo.Properties("name").Value)
                pureusername = userName
                pureusername = pureusername.Replace("HUAWEI Mobile Connect - 3G PC UI Interface", "")
                pureusername = pureusername.Replace("(", "")
                pureusername = pureusername.Replace(")", "")
                pureusername = pureusername.Replace(" ", "")
                mTelPort = pureusername
                TryToConnectThisModem(mTelPort)
                ' The search stops once all three slots are filled. Extra matching devices after
                ' that are not probed.
                If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then Exit For
            End If
            If CStr(mo.Properties("name").Value).Contains("Vodafone Mobile Broadband Secondary Port Modem (Huawei)") Then
                userName = CStr(mo.Properties("name").Value)
                pureusername = userName
                pureusername = pureusername.Replace("Vodafone Mobile Broadband Secondary Port Modem (Huawei)", "")
                pureusername = pureusername.Replace("(", "")
                pureusername = pureusername.Replace(")", "")
                pureusername = pureusername.Replace(" ", "")
                mTelPort = pureusername
                TryToConnectThisModem(mTelPort)
                If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then Exit For
            End If
        Next
        moc.Dispose()
        mos.Dispose()
        Application.DoEvents()
        If SP1.IsOpen Then SP1.Close()
    End Sub

    'this function will be workign in manual ports
    ' we have choise to selcet com ports manually not all modems are connected to the project
    Private Sub TryToConnectManual()
        ' connent ports that defined to open as ussd codes
        TryToConnectThisModem("COM" & publicdic.ComMF.ToString)
        Application.DoEvents()
        ' Which slot each port fills is decided by its CIMI reply, not by which setting named it.
        TryToConnectThisModem("COM" & publicdic.ComVF.ToString)
        Application.DoEvents()
        TryToConnectThisModem("COM" & publicdic.comEF.ToString)
        If lblM.Text <> "#" And lblE.Text <> "#" And lblV.Text <> "#" Then Exit Sub
        Application.DoEvents()
        If SP1.IsOpen Then SP1.Close()
    End Sub

    Private Sub TryToConnectThisModem(ByVal Eport As String)
        ' this function will be used in tow ways
        ' 1) manual in function tryToConnectManual  
        ' 2) auto function TryToConnect that will connect to all modems automatic
        On Error GoTo stope
        Dim userName As String = Eport
        If SP1.IsOpen Then SP1.Close()
        SP1.PortName = userName
        If SP1.IsOpen = False Then SP1.Open()
        SP1.WriteLine("AT+CIMI" & vbCr)
        Application.DoEvents()
        ' take some milisecond of wating for modems that can work bad
        System.Threading.Thread.Sleep(300)
        Dim rably As String = SP1.ReadExisting
        Dim Md As String
        Dim in1 As Integer

        ' AT+CIMI returns the SIM's IMSI. Its first five digits pick the slot: 60201 goes to M,
        ' 60203 to E and 60202 to V. A port whose reply matches none of them is closed and left
        ' unassigned.
        If ImsiStartsWith(rably, "60201") Then
            lblM.Text = userName
            lblmLogo.Visible = True
            lblM.Visible = True
            PM.Visible = True
            chkM.Visible = True
            chkM.Checked = True
            btnSmsM.Visible = True
            SP1.WriteLine("AT+CSQ" & vbCr)
            System.Threading.Thread.Sleep(300)
            rably = SP1.ReadExisting
            in1 = InStr(rably, "+CSQ:")
            ' On a matched carrier the routine exits without closing SP1, so SP1 can stay open on
            ' the last found port until ConnectAllModems closes it.
            If in1 = 0 Then Exit Sub
            ' The digits start 6 characters after "+", past "+CSQ: ". "+CSQ: 17,99" gives "17",
            ' and "+CSQ: 9,99" gives "9," which Val reads as 9.
            Md = Mid(rably, in1 + 6, 2)
            ' A reading outside 0-30, including 99, leaves the bar unchanged.
            If Val(Md) >= 0 And Val(Md) <= 30 Then PM.Value = Val(Md)
            Exit Sub
        End If

        If ImsiStartsWith(rably, "60203") Then
            lblE.Text = userName
            lbleLogo.Visible = True
            lblE.Visible = True
            PE.Visible = True
            btnValueE.Visible = True
            btnSmsE.Visible = True
            ' there is figure off chkE will be either visible or not
            chkE.Visible = True
            chkE.Checked = True
            SP1.WriteLine("AT+CSQ" & vbCr)
            System.Threading.Thread.Sleep(300)
            rably = SP1.ReadExisting
            in1 = InStr(rably, "+CSQ:")
            If in1 = 0 Then Exit Sub
            Md = Mid(rably, in1 + 6, 2)
            If Val(Md) >= 0 And Val(Md) <= 30 Then PE.Value = Val(Md)
            Exit Sub
        End If

        If ImsiStartsWith(rably, "60202") Then
            lblV.Text = userName
            lblvLogo.Visible = True
            lblV.Visible = True
            PV.Visible = True
            btnCkBalance.Visible = True
            chkV.Visible = True : chkV.Checked = True
            btnSmsV.Visible = True
            SP1.WriteLine("AT+CSQ" & vbCr)
            System.Threading.Thread.Sleep(300)
            rably = SP1.ReadExisting
            in1 = InStr(rably, "+CSQ:")
            If in1 = 0 Then Exit Sub
            Md = Mid(rably, in1 + 6, 2)
            If Val(Md) >= 0 And Val(Md) <= 30 Then PV.Value = Val(Md)
            Exit Sub
        End If
        ' this modem that readed connected port is not belong to vodafone telecom or mobinil
stope:
        If SP1.IsOpen Then SP1.Close()
    End Sub

    Private Sub frmCharges_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub

    Private Sub frmChargeS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' RefreshNets runs before the data loads because it may end the process when no usable
        ' modem is found.
        Reset() ' stope any working program
        RefreshNets() ' get all connecte ports for networks
        GetConfirmedNumbers() ' geet all confirmed numbers not charged yet 
        LoadAllComps()  ' start all components and give them data from table to work with
        ReadSmsCount = 0 ' start to count sms to read all charge sms
        lblSheft.Text = publicdic.CurrSheeft  ' currunt Sheeft i put it when we move next Sheeft and my date go to next date
        publicdic.CurrTimeVV = 0
        ' Timer1 runs only in OpenState 3.
        If publicdic.OpenState = 3 Then Timer1.Enabled = True
        If publicdic.OpenState = 2 Then btnEXcharge2.Visible = False

    End Sub

    Public Sub btnReadNums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadNums.Click
        ' this click button to read all operations and numbers to make new charge for all numbers confirmed

        'I have to read all ok numbers *** TO CHARGE ** 

        GetConfirmedNumbers() ' this will enable only new operations added from new numbers
        GetFaultNumbers()  ' this will be faults only from settings

    End Sub

    Private Sub btnOKCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKCharge.Click
        ' A failed read leaves "#", and Val("#") is 0, so a failed query also unticks the slot and
        ' keeps it out of this run.
        If Val(lblBalanceV.Text) = 0 And chkV.Checked = True Then
            btnCkBalance_Click(sender, e)  ' this will give last value of balance for vodafone as USSD code
            If Val(lblBalanceV.Text) = 0 Then
                MsgBox("رصيد فودافون صفر حاول قراءة الرصيد", vbCritical, "برنامج الشحن")
                chkV.Checked = False
            End If
        End If
        If Val(lblBalanceE.Text) = 0 And chkE.Checked = True Then
            btnValueE_Click(sender, e)   ' this is value for telecom egypt all values as USSD code from cell not from regard
            If Val(lblBalanceE.Text) = 0 Then
                MsgBox("رصيد اتصالات صفر حاول قراءة الرصيد", vbCritical, "برنامج الشحن")
                chkE.Checked = False
            End If
        End If

        CancelCharge = 0  ' reset cancel charge function ( stopfunction )
        ' The button stays disabled while rows are charged. Its click would otherwise re-enter
        ' this loop through DoEvents.
        btnOKCharge.Enabled = False ' not use this button while we work on charge all rows

        ' Column 0 holds the value passed to chargethisRow. Cancel is checked only between rows,
        ' after DoEvents lets a click on btnCancelCharge set CancelCharge to -1.
        For i As Integer = 0 To ConfNums.RowCount - 1
            chargethisRow(ConfNums.Item(0, i).Value)
            Application.DoEvents()  ' system care about others of windows events to respond us
            If CancelCharge = -1 Then Exit For  ' this happen when user head that numbers start another numbers connected to last company
        Next

        GetConfirmedNumbers()  ' reset all values to view new data inserted in table
        GetFaultNumbers() ' replace faults numbers
        Application.DoEvents() ' care about windows system events
        ' The SMS read runs automatically on every 8th charge run, and the counter restarts at 0.
        ReadSmsCount += 1 ' now read sms automatic to be sure there is no missing number or sms for charge balance 
        If ReadSmsCount >= 8 Then
            ReadSmsCount = 0
            btnReadSMSs_Click(sender, e)
        End If
        btnOKCharge.Enabled = True
    End Sub


    Private Sub btnCancelCharge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelCharge.Click
        CancelCharge = -1
    End Sub

    Private Sub btnClearSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSms.Click
        If lblmLogo.Visible = True Then cLEARaLLSMS(SPM)
        If lblvLogo.Visible = True Then cLEARaLLSMS(SPV)
        If lbleLogo.Visible = True Then cLEARaLLSMS(SPE)
    End Sub

    Private Sub btnReadSMSs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReadSMSs.Click

        lblCSNum.Text = ""
        lblCSMony.Text = ""
        lblInfoRet.Text = ""
        lblSmsC.Text = ""
        lblSmsCE.Text = ""
        If ReadSmsCount >= 10 Then ReadSmsCount = 0
        If lblmLogo.Visible = True Then ReadSMSMobinil()
        If lblvLogo.Visible = True Then ReadSMSVoda()
        If lbleLogo.Visible = True Then ReadSMSE()
    End Sub

    Private Sub btnCkBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCkBalance.Click
        ' click this button to know the last balance charged in vodafn
        btnCkBalance.Enabled = False
        ' The label is emptied first so that "#" after the loop marks a query that found no
        ' balance.
        lblBalanceV.Text = ""
        Dim rabTex As String
        ' Text mode, new-message indications and SIM storage are set first. The ReadExisting below
        ' then drains their replies so they cannot be taken for the USSD answer in the polling
        ' loop.
        SPV.WriteLine("AT+CMGF=1" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPV.WriteLine("AT+CPMS=""SM""" & vbCr)
        System.Threading.Thread.Sleep(150)
        rabTex = SPV.ReadExisting
        Application.DoEvents()
        txtInfo.Text = "جارى الاستعلام عن الرصيد" & vbCrLf & txtInfo.Text
        Application.DoEvents()
        SPV.WriteLine("AT+CUSD=1,""*666*6*" & publicdic.ChargePassV & "#""," & "15" & vbCr)
        System.Threading.Thread.Sleep(500)
        Dim h As Integer
        Dim MsgText As String
        Dim ChrText As String

        rabTex = ""
        ' This polls 16 times at 500 ms, about 8.5 s with the first wait. A reply that arrives
        ' later is lost and the label ends as "#".
        For h = 0 To 15
            System.Threading.Thread.Sleep(500)
            rabTex = rabTex & SPV.ReadExisting
            If rabTex.Contains("+CUSD: 0,") Then
                Dim i1 As Integer

                i1 = rabTex.IndexOf("+CUSD: 0,")
                ' The reply field starts right after the 9-character "+CUSD: 0," and its opening
                ' quote, so the offset is 10. The text up to the next comma is the hex payload;
                ' the part after it is the coding scheme.
                Dim reply As String = rabTex.Substring(i1 + 10, rabTex.Length - i1 - 10).Trim.Trim("o").Trim(vbCr).Trim(vbCrLf).Trim

                i1 = reply.IndexOf(",")
                If i1 < 0 Then Continue For
                MsgText = reply.Substring(0, i1).Trim.Trim(""""c).Trim(","c).Trim(""""c)

                Dim byteArr As Byte() = publicdic.StrToByteArray(MsgText.Trim(""""c).Trim(","c).Trim(""""c))
                Dim cd As Double

                ' The bytes from StrToByteArray are read as big-endian UTF-16, so the payload must
                ' be UCS2 hex in network order for the marker texts below to match.
                ChrText = System.Text.Encoding.BigEndianUnicode.GetString(byteArr)

                If ChrText.Contains("لا يمكن اتمام طلبكم") Then
                    txtInfo.Text = "الشحن على الطاير متوقف الان" & vbCrLf & txtInfo.Text
                    Exit For
                End If

                If ChrText.Contains("eTopUP:") Then
                    i1 = ChrText.IndexOf("eTopUP:")
                    ' 7 is the length of "eTopUP:". Val reads the leading number and stops at the
                    ' first other character, so " 125.5 ..." gives 125.5, and text with no number
                    ' gives 0.
                    cd = Val(ChrText.Substring(i1 + 7, ChrText.Length - i1 - 7).Trim(""""c))
                    lblBalanceV.Text = cd
                    Application.DoEvents()
                    btnCkBalance.Enabled = True
                    Exit Sub
                End If
                ' printed in the right way may be wrong in reading sms strings on vodafone
                If ChrText.Contains("صيدك للشحن عالطائر هو") Then
                    i1 = ChrText.IndexOf("عالطائر هو")
                    ' This skips the 10-character marker plus the one character after it. An
                    ' amount Val cannot read gives 0, which btnOKCharge treats as an empty
                    ' balance.
                    cd = Val(ChrText.Substring(i1 + 11, ChrText.Length - i1 - 11).Trim(""""c))
                    lblBalanceV.Text = cd
                    Application.DoEvents()
                    btnCkBalance.Enabled = True
                    Exit Sub
                End If
            End If
            If rabTex.Contains("+CUSD: 2") Then
                txtInfo.Text = "خطء فى الاتصال وجارى تغيير نظام الشبكة" & vbCrLf & txtInfo.Text
                SPV.WriteLine("AT^SYSCFG=13,1,3FFFFFFF,2,4" & vbCr)
                System.Threading.Thread.Sleep(300)
                txtInfo.Text = "اعد المحاولة مرة اخرى " & vbCrLf & txtInfo.Text
                Exit For
            End If
            Application.DoEvents()
        Next

        If lblBalanceV.Text = "" Then lblBalanceV.Text = "#"
        Application.DoEvents()
        btnCkBalance.Enabled = True

    End Sub

    Private Sub btnValueE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValueE.Click

        btnValueE.Enabled = False
        lblBalanceE.Text = ""
        Dim rabTex As String
        SPE.WriteLine("AT+CMGF=1" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CNMI=1,1,0,0,0" & vbCr)
        System.Threading.Thread.Sleep(100)
        SPE.WriteLine("AT+CPMS=""SM""" & vbCr)
        System.Threading.Thread.Sleep(150)
        rabTex = SPE.ReadExisting
        Application.DoEvents()
        txtInfo.Text = "جارى الاستعلام عن الرصيد" & vbCrLf & txtInfo.Text
        Application.DoEvents()

        Dim testSMS As String
        Dim testSMS1 As String

        ' This slot sends the USSD string packed by Encode7Bit, while the balance query on SPV
        ' sends plain text. Both pass data coding scheme 15 to AT+CUSD.
        testSMS = "*344*2*" & publicdic.ChargePassE & "#"
        testSMS = publicdic.Encode7Bit(testSMS)

        testSMS1 = "AT+CUSD=1,""" & testSMS & """," & "15"
        SPE.WriteLine(testSMS1 & vbCr)
        System.Threading.Thread.Sleep(500)
        Application.DoEvents()
        Dim i As Integer
        Dim MsgText As String
        Dim ChrText As String

        rabTex = ""
        For i = 0 To 15
            System.Threading.Thread.Sleep(500)
            rabTex = rabTex & SPE.ReadExisting
            If rabTex.Contains("+CUSD: 0,") Then
                Dim i1 As Integer

                i1 = rabTex.IndexOf("+CUSD: 0,")
                Dim reply As String = rabTex.Substring(i1 + 10, rabTex.Length - i1 - 10).Trim.Trim("o").Trim(vbCr).Trim(vbCrLf).Trim

                i1 = reply.IndexOf(",")
                If i1 < 0 Then Continue For
                MsgText = reply.Substring(0, i1).Trim.Trim(""""c).Trim(","c).Trim(""""c)

                ' This reply is matched on its raw hex payload, before any conversion, and ends
                ' the polling loop, so lblBalanceE is set to "#" after it.
                If MsgText.Contains("D5E99438D4819C6F90BC0C67E74166F9BB0D2A4E9B4517") Then
                    txtInfo.Text = "USSDC: No reply from ESME" & vbCrLf & txtInfo.Text
                    lblInfoRet.Text = "USSDC: No reply from ESME"
                    Exit For
                End If

                Dim byteArr As Byte() = publicdic.StrToByteArray(MsgText.Trim(""""c).Trim(","c).Trim(""""c))
                Dim cd As Double

                ChrText = System.Text.Encoding.BigEndianUnicode.GetString(byteArr)

                If ChrText.Contains("لا يمكن ") Then
                    txtInfo.Text = "الشحن على الهواء متوقف الان" & vbCrLf & txtInfo.Text
                    Exit For
                End If

                If ChrText.Contains("رصيدك المتبقي") Then
                    i1 = ChrText.IndexOf("المتبقي")
                    ' This skips the 7-character marker plus the one character after it before Val
                    ' reads the amount.
                    cd = Val(ChrText.Substring(i1 + 8, ChrText.Length - i1 - 8).Trim(""""c))
                    lblBalanceE.Text = cd
                    Application.DoEvents()
                    Exit For
                End If

            End If
            Application.DoEvents()
        Next

        If lblBalanceE.Text = "" Then lblBalanceE.Text = "#"
        Application.DoEvents()
        btnValueE.Enabled = True
    End Sub

    Private Sub ErrorNums_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ErrorNums.CellContentDoubleClick, ErrorNums.CellDoubleClick
        ' when double click on cell get number to shift it to try again in next time
        ' we have to check if this number fully charged and we have only error in
        ' this hap because balance we have is less than balance that will charge
        ' so we have to make shift in specify balance to cover it
        ' we have to make shift in money for another shift and > do not add this money to old balance
        If e.ColumnIndex >= 4 Then Exit Sub
        lblRet01.Text = ErrorNums.Item(8, e.RowIndex).Value

    End Sub

    Private Sub btnRet01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRet01.Click
        ' Nothing is re-queued until a row has been picked by double-click.
        If lblRet01.Text.Length <= 0 Then Exit Sub
        ReturnToConfirmed(lblRet01.Text, 1)
        btnReadNums_Click(sender, e)
    End Sub

    Private Sub btnEXcharge2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXcharge2.Click
        If frmAddchargeInTotal.IsHandleCreated = True Then frmAddchargeInTotal.BringToFront() Else frmAddchargeInTotal.Show()
    End Sub

    Private Sub btnRepSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepSms.Click
        If frmAnalyser.IsHandleCreated = True Then frmAnalyser.BringToFront() Else frmAnalyser.Show()
    End Sub

    Private Sub btnRepChargs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepChargs.Click
        If frmAnalyser2.IsHandleCreated = True Then frmAnalyser2.BringToFront() Else frmAnalyser2.Show()
    End Sub

    Private Sub btnDelConfAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelConfAll.Click
        ' to delete all rows in todcss confirmed numbers
        ' we have to get detivity of this function
        If Val(lblDelKid.Text) <= 0 Then Exit Sub
        DelconfirmedNum(Val(lblDelKid.Text), 0)
        GetConfirmedNumbers()
        lblDelKid.Text = ""
    End Sub

    Private Sub btnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAll.Click
        ' to delete all rows in todcss confirmed numbers
        ' and return all operations to confirm numbers
        ' and delete them replace them to make > number confirmed numbers
        ' to return to all numbers in Error numbers
        If lblRet01.Text.Length <= 0 Then Exit Sub
        ReturnToConfirmed(lblRet01.Text, 0)
        btnReadNums_Click(sender, e)
        lblRet01.Text = ""
    End Sub

    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        On Error Resume Next
        ' Enter moves on to the amount only when the number has 11 digits. Otherwise it is blanked
        ' like any other non-digit.
        If Asc(e.KeyChar) = 13 And txtNumber.Text.Length = 11 Then txtEmony.Focus() : Exit Sub
        If Asc(e.KeyChar) = 8 Then Exit Sub
        ' Backspace is let through above. Every other key outside 0-9 is blanked.
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.KeyChar = ""
    End Sub

    Private Sub txtNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.LostFocus
        On Error Resume Next
        ' The name is looked up only once per number. TextChanged clears the label when the box
        ' drops to one character or fewer, which allows a new lookup.
        If lblClientName.Text = "" And txtNumber.Text.Length = 11 Then
            lblClientName.Text = GetClientName(txtNumber.Text)
        End If
    End Sub

    Private Sub txtNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.TextChanged
        On Error Resume Next
        If txtNumber.Text.Length <= 1 Then lblClientName.Text = ""
        If txtNumber.Text.Length < 3 Then Exit Sub
        ' The first three digits pick the carrier button. Any other prefix leaves the current
        ' choice as it is.
        If txtNumber.Text.Substring(0, 3) = "012" Then ' i will assume that all code number is 012 for everyone
            RBM.Checked = True
            RBV.Checked = False
            RBE.Checked = False
        ElseIf txtNumber.Text.Substring(0, 3) = "010" Then ' i will assume that all code number is 010 for everyone
            RBM.Checked = False
            RBV.Checked = True
            RBE.Checked = False
        ElseIf txtNumber.Text.Substring(0, 3) = "011" Then ' i will assume that all code number is 011 for everyone
            RBM.Checked = False
            RBV.Checked = False
            RBE.Checked = True
        End If
    End Sub

    Private Sub txtEcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEcode.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then ' case click Enter in procces
            ' Enter runs the lookup, then focus moves on only when it found at least one phone
            ' number.
            GetClientData()
            If lstTelNums.Items.Count > 0 Then txtEname.Focus()
        End If
        If Asc(e.KeyChar) = 8 Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.KeyChar = ""
    End Sub

    Private Sub txtTelNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNum.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then btnSearch_Click(sender, e)
        If Asc(e.KeyChar) = 8 Then Exit Sub

        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.KeyChar = ""
    End Sub

    Private Sub btnEmon3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon3.Click
        On Error Resume Next
        txtEmony.Text = "3"
    End Sub

    Private Sub btnEmon5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon5.Click
        txtEmony.Text = "5"
    End Sub

    Private Sub btnEmon10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmon10.Click
        txtEmony.Text = "10"
    End Sub

End Class
