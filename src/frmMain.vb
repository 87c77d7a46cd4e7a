''' <summary>
''' Main menu form that loads configuration into shared module-level values, hides buttons by
''' per-user permission flags, then applies a mode read from a stored code. Load order matters:
''' getUsbCodes sets OpenState, IMStand and the charge passwords that DoPolicy, PutOpenState and the
''' charge buttons read. PutOpenState runs after DoPolicy, so its hiding overrides the permission
''' flags. Each menu button either shows a modal dialog or shows a modeless default-instance form,
''' raising it instead if its handle already exists. Closing this form ends the whole program.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Data access object created by Reset; every query in getUsbCodes goes through it.
    ''' </summary>
    Dim objData As CData

    Private Sub Reset()


        ' A failure constructing CData is skipped here, so objData keeps its previous value
        ' (Nothing on first load) and later queries fail.
        On Error Resume Next
        objData = New CData(Application.StartupPath & "\data\mainshahn.tornetra")
    End Sub
    ''' <summary>
    ''' Mode 2 hides three charge entry buttons even when DoPolicy showed them. Mode 3 shows frmDemo
    ''' modally, before the main form appears, since this runs from Load. Mode 1 or any other value
    ''' changes nothing.
    ''' </summary>
    Private Sub PutOpenState()
        If OpenState = 2 Then
            Me.btnChargeLarge.Visible = False
            Me.btnMain01.Visible = False
            Me.Button1.Visible = False


        ElseIf OpenState = 3 Then

            frmDemo.ShowDialog()
        Else

        End If
    End Sub
    ''' <summary>
    ''' Maps each permission flag onto button visibility and shows the user name. btnImpSms is
    ''' assigned twice, so bCK08 is the flag that takes effect for it.
    ''' </summary>
    Private Sub DoPolicy()
        Me.lblUser.Text = Usrname


        Me.btnChargeSmall.Visible = bCK01
        Me.btnMain01.Visible = bCK02

        Me.btnMain02.Visible = bCK03
        Me.Button1.Visible = bCK04
        Me.btnMain03.Visible = bCK05
        Me.btnImpSms.Visible = bCK05
        Me.btnTodayMM.Visible = bCK06
        Me.btnMonyRools.Visible = bCK07
        Me.btnAnlyser2.Visible = bCK08
        Me.btnAnlyser3.Visible = bCK08
        Me.btnAnlyser4.Visible = bCK08
        Me.btnMain04.Visible = bCK08
        Me.btnImpSms.Visible = bCK08
        Me.btnMain05.Visible = bCK08
        Me.btnMain06.Visible = bCK09
        Me.btnUsers.Visible = bCK10
        Me.btnChargeLarge.Visible = bCK11


    End Sub
    ''' <summary>
    ''' Scratch table reused for each query in getUsbCodes.
    ''' </summary>
    Dim objDataTabletemp As DataTable
    ''' <summary>
    ''' The epasst rows are read by position: row 0 holds the encoded stored code, rows 1 to 3 the
    ''' three charge passwords, and rows 4 and 5 numeric defaults. If any password is empty, the
    ''' user is sent to frmSetup and the currency, shift and auto-setting reads below are skipped.
    ''' </summary>
    Private Sub getUsbCodes()
        IMStand = ""
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  epasst ")
        If (objDataTabletemp.Rows.Count > 0) Then
            ' The last two characters of the trimmed value are dropped before decoding. For
            ' example, a 30-character stored value passes its first 28 characters. The decoded
            ' result must have at least 20 characters for the Substring calls below.
            IMStand = decodeUsb(objDataTabletemp.Rows(0).Item("epass").Trim().Substring(0, objDataTabletemp.Rows(0).Item("epass").Trim().Length - 2).Trim())
            ' Characters 15 to 19 of the decoded text select the mode: one pattern gives 1,
            ' another gives 2, and anything else gives 3.
            If (IMStand.Substring(15, 5) = "55555") Then
                OpenState = 1
            ElseIf (IMStand.Substring(15, 5) = "22222") Then
                OpenState = 2
            Else
                OpenState = 3
            End If

            ' Only the first 15 characters are kept, and the charge buttons require exactly this
            ' length.
            IMStand = IMStand.Substring(0, 15)


            ChargePassM = Decode7Bit(objDataTabletemp.Rows(1).Item("epass"))
            ChargePassV = Decode7Bit(objDataTabletemp.Rows(2).Item("epass"))
            ChargePassE = Decode7Bit(objDataTabletemp.Rows(3).Item("epass"))
            ' Val returns 0 for text that does not start with a number.
            DefType = Val(objDataTabletemp.Rows(4).Item("epass"))
            DefTypeMony = Val(objDataTabletemp.Rows(5).Item("epass"))

            If ChargePassM.Length = 0 Then
                MsgBox("قم بادخال كلمة سر موبينيل", MsgBoxStyle.Critical, "نجم المبيعات")
                frmSetup.Show()
                Exit Sub
            ElseIf ChargePassV.Length = 0 Then
                MsgBox("قم بادخال كلمة سر فودافون", MsgBoxStyle.Critical, "نجم المبيعات")
                frmSetup.Show()
                Exit Sub
            ElseIf ChargePassE.Length = 0 Then
                MsgBox("قم بادخال كلمة سر اتصالات", MsgBoxStyle.Critical, "نجم المبيعات")
                frmSetup.Show()
                Exit Sub
            End If
        End If

        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  currency_moves ")
        ' Only the first row of currency_moves is used.
        GainMonyLem = objDataTabletemp.Rows(0).Item("f1")
        gainValue = objDataTabletemp.Rows(0).Item("f2")

        ' Sorted ascending, so the last row is the highest shift number. An empty table leaves
        ' CurrSheeft as it is.
        objDataTabletemp = objData.QueryDatabase("SELECT temm FROM  todayMM order by temm")
        If objDataTabletemp.Rows.Count > 0 Then CurrSheeft = objDataTabletemp.Rows(objDataTabletemp.Rows.Count - 1).Item("temm")
        Me.lblSheft.Text = CurrSheeft

        ' If row 0 has enum 1, ComAutoF becomes 1 and ComVF, ComMF and comEF are left unchanged.
        ' Any other value sets ComAutoF to 2 and loads those three values. An empty table leaves
        ' all four as they were.
        objDataTabletemp = objData.QueryDatabase("SELECT * FROM  todaysarch ")
        If (objDataTabletemp.Rows.Count > 0) Then
            If objDataTabletemp.Rows(0).Item("enum") = 1 Then
                ComAutoF = 1
            Else
                ComAutoF = 2
                ComVF = objDataTabletemp.Rows(0).Item("evodnet")
                ComMF = objDataTabletemp.Rows(0).Item("emobnet")
                comEF = objDataTabletemp.Rows(0).Item("eetsnet")
            End If

        End If

    End Sub
    ''' <summary>
    ''' Reverses decodeUsb by applying InvertHexString3 and Encode7Bit twice in that order;
    ''' decodeUsb undoes them in the reverse order. Errors are skipped, so a failed step leaves its
    ''' variable unassigned.
    ''' </summary>
    Private Function encodeUsb(ByVal ee As String) As String
        On Error Resume Next
        Dim cd As String = InvertHexString3(ee)
        Dim dd As String
        dd = Encode7Bit(cd)
        dd = InvertHexString3(dd)
        Dim rr As String
        rr = Encode7Bit(dd)
        Return rr
    End Function
    ''' <summary>
    ''' Runs Decode7Bit and then InvertHexString3, twice over. Errors are skipped, so a failing step
    ''' can pass Nothing on to the next step or return it.
    ''' </summary>
    Private Function decodeUsb(ByVal ee As String) As String
        On Error Resume Next
        Dim cd As String

        cd = Decode7Bit(ee)
        cd = InvertHexString3(cd)
        Dim dd As String
        dd = Decode7Bit(cd)
        Dim rr As String
        rr = InvertHexString3(dd)
        Return rr
    End Function

    ''' <summary>
    ''' End stops the whole application when this form closes, including any hidden forms.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub

    ''' <summary>
    ''' Reset must create objData before getUsbCodes queries it, and getUsbCodes fills the values
    ''' that DoPolicy and PutOpenState read. CurrTimeVV is set to 0 on each load.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = Maintitletxt
        Call Reset()
        Call getUsbCodes()
        Call DoPolicy()
        Call PutOpenState()
        CurrTimeVV = 0

    End Sub

    Private Sub btnMain06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain06.Click
        frmSetup.ShowDialog()
    End Sub

    Private Sub btnMain10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain10.Click
        End
    End Sub

    ''' <summary>
    ''' If frmCharge already exists, it is just raised. Otherwise it opens only when the stored code
    ''' has 15 characters. IMStand is "" when epasst is empty, so the message shows instead. After
    ''' showing the charge form, the main form hides itself.
    ''' </summary>
    Private Sub btnMain01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain01.Click
        If frmCharge.IsHandleCreated Then
            frmCharge.BringToFront()
        Else
            If Not IMStand.Length = 15 Then
                MsgBox("قم بادخال شفرة المودم فى الاعدادات من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Else

                Me.btnMain01.Enabled = False
                frmCharge.Show()

                Me.btnMain01.Enabled = True
                Me.Hide()

            End If
        End If
    End Sub

    ''' <summary>
    ''' These forms use their default instance, so IsHandleCreated stays true while one is open and
    ''' a second click raises it instead of showing it again.
    ''' </summary>
    Private Sub btnMain02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain02.Click
        If frmAddChargeIN.IsHandleCreated Then
            frmAddChargeIN.BringToFront()
        Else


            frmAddChargeIN.Show()
        End If
    End Sub



    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If frmAddchargeInTotal.IsHandleCreated Then
            frmAddchargeInTotal.BringToFront()
        Else
            frmAddchargeInTotal.Show()
        End If
    End Sub

    Private Sub btnMain03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain03.Click
        If frmAnalyser.IsHandleCreated Then
            frmAnalyser.BringToFront()
        Else
            frmAnalyser.Show()
        End If



    End Sub

    Private Sub btnAnlyser2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnlyser2.Click
        If frmAnalyser2.IsHandleCreated Then
            frmAnalyser2.BringToFront()
        Else
            frmAnalyser2.Show()
        End If

    End Sub

    Private Sub btnAnlyser3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnlyser3.Click
        If frmanlyser03.IsHandleCreated Then
            frmanlyser03.BringToFront()
        Else
            frmanlyser03.Show()
        End If

    End Sub

    Private Sub btnAnlyser4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnlyser4.Click
        If frmAnalyser4.IsHandleCreated Then
            frmAnalyser4.BringToFront()
        Else
            frmAnalyser4.Show()
        End If
    End Sub

    ''' <summary>
    ''' Shown modally, so the main form waits until frmTornetra closes.
    ''' </summary>
    Private Sub btnTornetra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTornetra.Click
        frmTornetra.ShowDialog()
    End Sub

    Private Sub btnMain05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain05.Click
        If frmSumary.IsHandleCreated Then
            frmSumary.BringToFront()
        Else
            frmSumary.Show()
        End If

    End Sub

    Private Sub frmMain_PaddingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PaddingChanged

    End Sub

    ''' <summary>
    ''' If getUsbCodes opened frmSetup during Load, it is brought above the main form once this form
    ''' is first displayed.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If frmSetup.IsHandleCreated Then
            frmSetup.BringToFront()
        End If


    End Sub

    Private Sub btnUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsers.Click
        frmSetUPUsers.ShowDialog()
    End Sub
    Private Sub btnMonyRools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonyRools.Click
        frmBasicCalc.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens frmSheftClose modally. lblSheft is set only in getUsbCodes, so it is not refreshed
    ''' after this dialog closes.
    ''' </summary>
    Private Sub btnTodayMM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTodayMM.Click
        frmSheftClose.ShowDialog()
    End Sub

    Private Sub btnImpSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpSms.Click
        If frmImpSms.IsHandleCreated Then
            frmImpSms.BringToFront()
        Else
            frmImpSms.Show()
        End If
    End Sub

    ''' <summary>
    ''' Same code-length check and hiding as btnMain01, but for frmChargeS.
    ''' </summary>
    Private Sub btnChargeSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChargeSmall.Click
        If frmChargeS.IsHandleCreated Then
            frmChargeS.BringToFront()
        Else
            If Not IMStand.Length = 15 Then
                MsgBox("قم بادخال شفرة المودم فى الاعدادات من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Else

                Me.btnChargeSmall.Enabled = False
                frmChargeS.Show()

                Me.btnChargeSmall.Enabled = True
                Me.Hide()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check as btnMain01, for frmChargeE. This button is also hidden in mode 2.
    ''' </summary>
    Private Sub btnChargeLarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChargeLarge.Click
        If frmChargeE.IsHandleCreated Then
            frmChargeE.BringToFront()
        Else
            If Not IMStand.Length = 15 Then
                MsgBox("قم بادخال شفرة المودم فى الاعدادات من فضلك", MsgBoxStyle.Critical, "نجم المبيعات")
            Else

                Me.btnChargeLarge.Enabled = False
                frmChargeE.Show()

                Me.btnChargeLarge.Enabled = True
                Me.Hide()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Raises frmBasicValues if it is open, otherwise shows it modelessly.
    ''' </summary>
    Private Sub btnMain04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain04.Click

        If frmBasicValues.IsHandleCreated Then
            frmBasicValues.BringToFront()
        Else
            frmBasicValues.Show()
        End If
    End Sub
End Class
