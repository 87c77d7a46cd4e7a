Partial Class frmCharge
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnEXcharge = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnConfirmAll = New System.Windows.Forms.Button()
        Me.btnReadNums = New System.Windows.Forms.Button()
        Me.btnConfNum = New System.Windows.Forms.Button()
        Me.RB2 = New System.Windows.Forms.RadioButton()
        Me.RB1 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblKID = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblCClient = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblCBnum = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblCDate = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblCtime = New System.Windows.Forms.Label()
        Me.lblCMony = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNum = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnValueE = New System.Windows.Forms.Button()
        Me.btnCkBalance = New System.Windows.Forms.Button()
        Me.PE = New System.Windows.Forms.ProgressBar()
        Me.PV = New System.Windows.Forms.ProgressBar()
        Me.PM = New System.Windows.Forms.ProgressBar()
        Me.lblE = New System.Windows.Forms.Label()
        Me.lblV = New System.Windows.Forms.Label()
        Me.lblM = New System.Windows.Forms.Label()
        Me.lbleLogo = New System.Windows.Forms.Label()
        Me.lblvLogo = New System.Windows.Forms.Label()
        Me.lblmLogo = New System.Windows.Forms.Label()
        Me.ConfNums = New System.Windows.Forms.DataGridView()
        Me.WantedNums = New System.Windows.Forms.DataGridView()
        Me.chkE = New System.Windows.Forms.CheckBox()
        Me.chkV = New System.Windows.Forms.CheckBox()
        Me.chkM = New System.Windows.Forms.CheckBox()
        Me.btnCancelCharge = New System.Windows.Forms.Button()
        Me.lblDelKid = New System.Windows.Forms.Label()
        Me.btnDelConf = New System.Windows.Forms.Button()
        Me.lblInfoRet = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblCSMony = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblCSNum = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnOKCharge = New System.Windows.Forms.Button()
        Me.TS = New System.Windows.Forms.StatusStrip()
        Me.TS1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SP1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblC01 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblC01E = New System.Windows.Forms.Label()
        Me.lblSmsCE = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSmsC = New System.Windows.Forms.Label()
        Me.SPE = New System.IO.Ports.SerialPort(Me.components)
        Me.SPV = New System.IO.Ports.SerialPort(Me.components)
        Me.SPM = New System.IO.Ports.SerialPort(Me.components)
        Me.chkReadME = New System.Windows.Forms.CheckBox()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.btnReadSMSs = New System.Windows.Forms.Button()
        Me.btnClearSms = New System.Windows.Forms.Button()
        Me.ErrorNums = New System.Windows.Forms.DataGridView()
        Me.lblBalanceM = New System.Windows.Forms.Label()
        Me.lblBalanceV = New System.Windows.Forms.Label()
        Me.lblBalanceE = New System.Windows.Forms.Label()
        Me.btnEXcharge2 = New System.Windows.Forms.Button()
        Me.lblRet01 = New System.Windows.Forms.Label()
        Me.btnRet01 = New System.Windows.Forms.Button()
        Me.btnRepSms = New System.Windows.Forms.Button()
        Me.btnRepChargs = New System.Windows.Forms.Button()
        Me.btnDelConfAll = New System.Windows.Forms.Button()
        Me.btnDelAll = New System.Windows.Forms.Button()
        Me.lblSheft = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnDellWanted = New System.Windows.Forms.Button()
        Me.btn3GE = New System.Windows.Forms.Button()
        Me.btn3GV = New System.Windows.Forms.Button()
        Me.btn3GM = New System.Windows.Forms.Button()
        Me.txtControl = New System.Windows.Forms.TextBox()
        CType(Me.ConfNums, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WantedNums, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TS.SuspendLayout()
        CType(Me.ErrorNums, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEXcharge
        '
        Me.btnEXcharge.Location = New System.Drawing.Point(159, 103)
        Me.btnEXcharge.Name = "btnEXcharge"
        Me.btnEXcharge.Size = New System.Drawing.Size(123, 34)
        Me.btnEXcharge.TabIndex = 312
        Me.btnEXcharge.Text = "ادخال شحن قطاعى"
        Me.btnEXcharge.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.Location = New System.Drawing.Point(528, 15)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(44, 34)
        Me.btnDel.TabIndex = 311
        Me.btnDel.Text = "حذف"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnConfirmAll
        '
        Me.btnConfirmAll.Location = New System.Drawing.Point(288, 103)
        Me.btnConfirmAll.Name = "btnConfirmAll"
        Me.btnConfirmAll.Size = New System.Drawing.Size(146, 34)
        Me.btnConfirmAll.TabIndex = 310
        Me.btnConfirmAll.Text = "تأكيد الشحن لجميع الارقام"
        Me.btnConfirmAll.UseVisualStyleBackColor = True
        '
        'btnReadNums
        '
        Me.btnReadNums.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReadNums.Location = New System.Drawing.Point(440, 103)
        Me.btnReadNums.Name = "btnReadNums"
        Me.btnReadNums.Size = New System.Drawing.Size(108, 68)
        Me.btnReadNums.TabIndex = 309
        Me.btnReadNums.Text = "تحديث الارقام من قاعدة البيانات"
        Me.btnReadNums.UseVisualStyleBackColor = True
        '
        'btnConfNum
        '
        Me.btnConfNum.Location = New System.Drawing.Point(335, 137)
        Me.btnConfNum.Name = "btnConfNum"
        Me.btnConfNum.Size = New System.Drawing.Size(99, 34)
        Me.btnConfNum.TabIndex = 308
        Me.btnConfNum.Text = "تأكيد  للمحدد"
        Me.btnConfNum.UseVisualStyleBackColor = True
        '
        'RB2
        '
        Me.RB2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB2.AutoSize = True
        Me.RB2.ForeColor = System.Drawing.Color.White
        Me.RB2.Location = New System.Drawing.Point(593, 146)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(88, 17)
        Me.RB2.TabIndex = 307
        Me.RB2.TabStop = True
        Me.RB2.Text = "شحن قطاعى"
        Me.RB2.UseVisualStyleBackColor = True
        '
        'RB1
        '
        Me.RB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB1.AutoSize = True
        Me.RB1.ForeColor = System.Drawing.Color.White
        Me.RB1.Location = New System.Drawing.Point(687, 146)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(78, 17)
        Me.RB1.TabIndex = 306
        Me.RB1.TabStop = True
        Me.RB1.Text = "شحن جملة"
        Me.RB1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(781, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 305
        Me.Label7.Text = "نوع حركة الشحن"
        '
        'lblKID
        '
        Me.lblKID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKID.ForeColor = System.Drawing.Color.White
        Me.lblKID.Location = New System.Drawing.Point(552, 103)
        Me.lblKID.Name = "lblKID"
        Me.lblKID.Size = New System.Drawing.Size(100, 23)
        Me.lblKID.TabIndex = 304
        Me.lblKID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(658, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 303
        Me.Label8.Text = "المسلسل"
        '
        'lblCClient
        '
        Me.lblCClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCClient.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCClient.ForeColor = System.Drawing.Color.White
        Me.lblCClient.Location = New System.Drawing.Point(723, 103)
        Me.lblCClient.Name = "lblCClient"
        Me.lblCClient.Size = New System.Drawing.Size(271, 23)
        Me.lblCClient.TabIndex = 302
        Me.lblCClient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(1000, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.TabIndex = 301
        Me.Label13.Text = "العميل"
        '
        'lblCBnum
        '
        Me.lblCBnum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCBnum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCBnum.ForeColor = System.Drawing.Color.White
        Me.lblCBnum.Location = New System.Drawing.Point(552, 69)
        Me.lblCBnum.Name = "lblCBnum"
        Me.lblCBnum.Size = New System.Drawing.Size(100, 23)
        Me.lblCBnum.TabIndex = 300
        Me.lblCBnum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(658, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 299
        Me.Label11.Text = "رقم الفاتورة"
        '
        'lblCDate
        '
        Me.lblCDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCDate.ForeColor = System.Drawing.Color.White
        Me.lblCDate.Location = New System.Drawing.Point(723, 69)
        Me.lblCDate.Name = "lblCDate"
        Me.lblCDate.Size = New System.Drawing.Size(123, 23)
        Me.lblCDate.TabIndex = 298
        Me.lblCDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(852, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 297
        Me.Label9.Text = "التاريخ"
        '
        'lblCtime
        '
        Me.lblCtime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCtime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCtime.ForeColor = System.Drawing.Color.White
        Me.lblCtime.Location = New System.Drawing.Point(894, 69)
        Me.lblCtime.Name = "lblCtime"
        Me.lblCtime.Size = New System.Drawing.Size(100, 23)
        Me.lblCtime.TabIndex = 296
        Me.lblCtime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCMony
        '
        Me.lblCMony.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCMony.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCMony.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCMony.ForeColor = System.Drawing.Color.White
        Me.lblCMony.Location = New System.Drawing.Point(575, 15)
        Me.lblCMony.Name = "lblCMony"
        Me.lblCMony.Size = New System.Drawing.Size(95, 34)
        Me.lblCMony.TabIndex = 295
        Me.lblCMony.Text = "#"
        Me.lblCMony.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(676, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 23)
        Me.Label6.TabIndex = 294
        Me.Label6.Text = "المبلغ"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(1000, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 293
        Me.Label4.Text = "الوقت"
        '
        'lblNum
        '
        Me.lblNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNum.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNum.ForeColor = System.Drawing.Color.Black
        Me.lblNum.Location = New System.Drawing.Point(766, 15)
        Me.lblNum.Name = "lblNum"
        Me.lblNum.Size = New System.Drawing.Size(206, 34)
        Me.lblNum.TabIndex = 292
        Me.lblNum.Text = "#"
        Me.lblNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(978, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 23)
        Me.Label3.TabIndex = 291
        Me.Label3.Text = "الرقم"
        '
        'btnValueE
        '
        Me.btnValueE.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnValueE.Location = New System.Drawing.Point(113, 73)
        Me.btnValueE.Name = "btnValueE"
        Me.btnValueE.Size = New System.Drawing.Size(40, 23)
        Me.btnValueE.TabIndex = 325
        Me.btnValueE.Text = "رصيد"
        Me.btnValueE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnValueE.UseVisualStyleBackColor = False
        '
        'btnCkBalance
        '
        Me.btnCkBalance.BackColor = System.Drawing.Color.Red
        Me.btnCkBalance.Location = New System.Drawing.Point(113, 40)
        Me.btnCkBalance.Name = "btnCkBalance"
        Me.btnCkBalance.Size = New System.Drawing.Size(40, 23)
        Me.btnCkBalance.TabIndex = 324
        Me.btnCkBalance.Text = "رصيد"
        Me.btnCkBalance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCkBalance.UseVisualStyleBackColor = False
        '
        'PE
        '
        Me.PE.Location = New System.Drawing.Point(33, 73)
        Me.PE.Maximum = 30
        Me.PE.Name = "PE"
        Me.PE.Size = New System.Drawing.Size(41, 23)
        Me.PE.Step = 1
        Me.PE.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PE.TabIndex = 322
        '
        'PV
        '
        Me.PV.Location = New System.Drawing.Point(33, 40)
        Me.PV.Maximum = 30
        Me.PV.Name = "PV"
        Me.PV.Size = New System.Drawing.Size(41, 23)
        Me.PV.Step = 1
        Me.PV.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PV.TabIndex = 321
        '
        'PM
        '
        Me.PM.Location = New System.Drawing.Point(33, 9)
        Me.PM.Maximum = 30
        Me.PM.Name = "PM"
        Me.PM.Size = New System.Drawing.Size(41, 23)
        Me.PM.Step = 1
        Me.PM.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PM.TabIndex = 320
        '
        'lblE
        '
        Me.lblE.AutoSize = True
        Me.lblE.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblE.Location = New System.Drawing.Point(12, 77)
        Me.lblE.Name = "lblE"
        Me.lblE.Size = New System.Drawing.Size(15, 13)
        Me.lblE.TabIndex = 319
        Me.lblE.Text = "#"
        '
        'lblV
        '
        Me.lblV.AutoSize = True
        Me.lblV.BackColor = System.Drawing.Color.Red
        Me.lblV.Location = New System.Drawing.Point(12, 43)
        Me.lblV.Name = "lblV"
        Me.lblV.Size = New System.Drawing.Size(15, 13)
        Me.lblV.TabIndex = 318
        Me.lblV.Text = "#"
        '
        'lblM
        '
        Me.lblM.AutoSize = True
        Me.lblM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblM.Location = New System.Drawing.Point(12, 13)
        Me.lblM.Name = "lblM"
        Me.lblM.Size = New System.Drawing.Size(15, 13)
        Me.lblM.TabIndex = 317
        Me.lblM.Text = "#"
        '
        'lbleLogo
        '
        Me.lbleLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbleLogo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleLogo.Location = New System.Drawing.Point(12, 74)
        Me.lbleLogo.Name = "lbleLogo"
        Me.lbleLogo.Size = New System.Drawing.Size(141, 23)
        Me.lbleLogo.TabIndex = 316
        Me.lbleLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblvLogo
        '
        Me.lblvLogo.BackColor = System.Drawing.Color.Red
        Me.lblvLogo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvLogo.Location = New System.Drawing.Point(12, 40)
        Me.lblvLogo.Name = "lblvLogo"
        Me.lblvLogo.Size = New System.Drawing.Size(139, 23)
        Me.lblvLogo.TabIndex = 315
        Me.lblvLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblmLogo
        '
        Me.lblmLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.lblmLogo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmLogo.Location = New System.Drawing.Point(12, 9)
        Me.lblmLogo.Name = "lblmLogo"
        Me.lblmLogo.Size = New System.Drawing.Size(139, 23)
        Me.lblmLogo.TabIndex = 314
        Me.lblmLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ConfNums
        '
        Me.ConfNums.AllowUserToAddRows = False
        Me.ConfNums.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfNums.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ConfNums.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfNums.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ConfNums.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.ConfNums.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ConfNums.DefaultCellStyle = DataGridViewCellStyle3
        Me.ConfNums.Location = New System.Drawing.Point(430, 177)
        Me.ConfNums.Name = "ConfNums"
        Me.ConfNums.ReadOnly = True
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ConfNums.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.ConfNums.Size = New System.Drawing.Size(483, 139)
        Me.ConfNums.TabIndex = 327
        '
        'WantedNums
        '
        Me.WantedNums.AllowUserToAddRows = False
        Me.WantedNums.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial Black", 13.75!, System.Drawing.FontStyle.Bold)
        Me.WantedNums.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.WantedNums.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WantedNums.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WantedNums.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.WantedNums.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.WantedNums.DefaultCellStyle = DataGridViewCellStyle7
        Me.WantedNums.Location = New System.Drawing.Point(8, 177)
        Me.WantedNums.Name = "WantedNums"
        Me.WantedNums.ReadOnly = True
        Me.WantedNums.Size = New System.Drawing.Size(417, 267)
        Me.WantedNums.TabIndex = 326
        '
        'chkE
        '
        Me.chkE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkE.AutoSize = True
        Me.chkE.BackColor = System.Drawing.Color.Lime
        Me.chkE.Location = New System.Drawing.Point(445, 331)
        Me.chkE.Name = "chkE"
        Me.chkE.Size = New System.Drawing.Size(60, 17)
        Me.chkE.TabIndex = 340
        Me.chkE.Text = "اتصالات"
        Me.chkE.UseVisualStyleBackColor = False
        Me.chkE.Visible = False
        '
        'chkV
        '
        Me.chkV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkV.AutoSize = True
        Me.chkV.BackColor = System.Drawing.Color.Red
        Me.chkV.Location = New System.Drawing.Point(511, 331)
        Me.chkV.Name = "chkV"
        Me.chkV.Size = New System.Drawing.Size(61, 17)
        Me.chkV.TabIndex = 339
        Me.chkV.Text = "فودافون"
        Me.chkV.UseVisualStyleBackColor = False
        Me.chkV.Visible = False
        '
        'chkM
        '
        Me.chkM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkM.AutoSize = True
        Me.chkM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkM.Location = New System.Drawing.Point(575, 331)
        Me.chkM.Name = "chkM"
        Me.chkM.Size = New System.Drawing.Size(60, 17)
        Me.chkM.TabIndex = 338
        Me.chkM.Text = "موبينيل"
        Me.chkM.UseVisualStyleBackColor = False
        Me.chkM.Visible = False
        '
        'btnCancelCharge
        '
        Me.btnCancelCharge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelCharge.Location = New System.Drawing.Point(666, 323)
        Me.btnCancelCharge.Name = "btnCancelCharge"
        Me.btnCancelCharge.Size = New System.Drawing.Size(92, 51)
        Me.btnCancelCharge.TabIndex = 337
        Me.btnCancelCharge.Text = "ايقاف عملية الشحن"
        Me.btnCancelCharge.UseVisualStyleBackColor = True
        '
        'lblDelKid
        '
        Me.lblDelKid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDelKid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDelKid.ForeColor = System.Drawing.Color.White
        Me.lblDelKid.Location = New System.Drawing.Point(764, 340)
        Me.lblDelKid.Name = "lblDelKid"
        Me.lblDelKid.Size = New System.Drawing.Size(66, 23)
        Me.lblDelKid.TabIndex = 336
        Me.lblDelKid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDelConf
        '
        Me.btnDelConf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelConf.Location = New System.Drawing.Point(836, 322)
        Me.btnDelConf.Name = "btnDelConf"
        Me.btnDelConf.Size = New System.Drawing.Size(73, 27)
        Me.btnDelConf.TabIndex = 335
        Me.btnDelConf.Text = "الغاء تاكيد"
        Me.btnDelConf.UseVisualStyleBackColor = True
        '
        'lblInfoRet
        '
        Me.lblInfoRet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoRet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfoRet.ForeColor = System.Drawing.Color.White
        Me.lblInfoRet.Location = New System.Drawing.Point(438, 426)
        Me.lblInfoRet.Name = "lblInfoRet"
        Me.lblInfoRet.Size = New System.Drawing.Size(379, 44)
        Me.lblInfoRet.TabIndex = 334
        Me.lblInfoRet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(823, 442)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 17)
        Me.Label17.TabIndex = 333
        Me.Label17.Text = "رد الشبكة"
        '
        'lblCSMony
        '
        Me.lblCSMony.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCSMony.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCSMony.ForeColor = System.Drawing.Color.White
        Me.lblCSMony.Location = New System.Drawing.Point(438, 401)
        Me.lblCSMony.Name = "lblCSMony"
        Me.lblCSMony.Size = New System.Drawing.Size(100, 23)
        Me.lblCSMony.TabIndex = 332
        Me.lblCSMony.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(544, 402)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 17)
        Me.Label15.TabIndex = 331
        Me.Label15.Text = "المبلغ"
        '
        'lblCSNum
        '
        Me.lblCSNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCSNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCSNum.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCSNum.ForeColor = System.Drawing.Color.White
        Me.lblCSNum.Location = New System.Drawing.Point(609, 399)
        Me.lblCSNum.Name = "lblCSNum"
        Me.lblCSNum.Size = New System.Drawing.Size(147, 23)
        Me.lblCSNum.TabIndex = 330
        Me.lblCSNum.Text = "#"
        Me.lblCSNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(762, 404)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 16)
        Me.Label12.TabIndex = 329
        Me.Label12.Text = "الرقم الجارى الشحن لة"
        '
        'btnOKCharge
        '
        Me.btnOKCharge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOKCharge.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOKCharge.Location = New System.Drawing.Point(438, 322)
        Me.btnOKCharge.Name = "btnOKCharge"
        Me.btnOKCharge.Size = New System.Drawing.Size(207, 74)
        Me.btnOKCharge.TabIndex = 328
        Me.btnOKCharge.Text = "قم بشحن القائمة"
        Me.btnOKCharge.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOKCharge.UseVisualStyleBackColor = True
        '
        'TS
        '
        Me.TS.BackColor = System.Drawing.Color.White
        Me.TS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS1})
        Me.TS.Location = New System.Drawing.Point(0, 580)
        Me.TS.Name = "TS"
        Me.TS.Size = New System.Drawing.Size(1044, 22)
        Me.TS.TabIndex = 341
        '
        'TS1
        '
        Me.TS1.Name = "TS1"
        Me.TS1.Size = New System.Drawing.Size(0, 17)
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(975, 227)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(67, 31)
        Me.Label1.TabIndex = 353
        Me.Label1.Text = "محاولة فاشلة"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC01
        '
        Me.lblC01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblC01.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblC01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC01.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC01.ForeColor = System.Drawing.Color.White
        Me.lblC01.Location = New System.Drawing.Point(919, 194)
        Me.lblC01.Name = "lblC01"
        Me.lblC01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblC01.Size = New System.Drawing.Size(53, 27)
        Me.lblC01.TabIndex = 352
        Me.lblC01.Text = "0"
        Me.lblC01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(975, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(67, 31)
        Me.Label2.TabIndex = 351
        Me.Label2.Text = "محاولة ناجحة"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(250, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(92, 17)
        Me.Label5.TabIndex = 358
        Me.Label5.Text = "رسائل أخطاء"
        '
        'lblC01E
        '
        Me.lblC01E.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblC01E.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblC01E.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC01E.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC01E.ForeColor = System.Drawing.Color.White
        Me.lblC01E.Location = New System.Drawing.Point(919, 227)
        Me.lblC01E.Name = "lblC01E"
        Me.lblC01E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblC01E.Size = New System.Drawing.Size(53, 27)
        Me.lblC01E.TabIndex = 354
        Me.lblC01E.Text = "0"
        Me.lblC01E.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSmsCE
        '
        Me.lblSmsCE.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSmsCE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSmsCE.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSmsCE.ForeColor = System.Drawing.Color.White
        Me.lblSmsCE.Location = New System.Drawing.Point(251, 29)
        Me.lblSmsCE.Name = "lblSmsCE"
        Me.lblSmsCE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSmsCE.Size = New System.Drawing.Size(84, 27)
        Me.lblSmsCE.TabIndex = 357
        Me.lblSmsCE.Text = "0"
        Me.lblSmsCE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(349, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(97, 17)
        Me.Label10.TabIndex = 356
        Me.Label10.Text = "رسائل سليمة"
        '
        'lblSmsC
        '
        Me.lblSmsC.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSmsC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSmsC.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSmsC.ForeColor = System.Drawing.Color.White
        Me.lblSmsC.Location = New System.Drawing.Point(350, 29)
        Me.lblSmsC.Name = "lblSmsC"
        Me.lblSmsC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSmsC.Size = New System.Drawing.Size(84, 27)
        Me.lblSmsC.TabIndex = 355
        Me.lblSmsC.Text = "0"
        Me.lblSmsC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SPE
        '
        Me.SPE.PortName = "COM2"
        '
        'SPV
        '
        Me.SPV.PortName = "COM3"
        '
        'SPM
        '
        Me.SPM.PortName = "COM4"
        '
        'chkReadME
        '
        Me.chkReadME.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReadME.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReadME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkReadME.Location = New System.Drawing.Point(894, 546)
        Me.chkReadME.Name = "chkReadME"
        Me.chkReadME.Size = New System.Drawing.Size(141, 28)
        Me.chkReadME.TabIndex = 359
        Me.chkReadME.Text = "قراءة رسائل الجهاز"
        Me.chkReadME.UseVisualStyleBackColor = True
        '
        'txtInfo
        '
        Me.txtInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(12, 450)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo.Size = New System.Drawing.Size(412, 124)
        Me.txtInfo.TabIndex = 360
        '
        'btnReadSMSs
        '
        Me.btnReadSMSs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReadSMSs.Location = New System.Drawing.Point(916, 128)
        Me.btnReadSMSs.Name = "btnReadSMSs"
        Me.btnReadSMSs.Size = New System.Drawing.Size(116, 31)
        Me.btnReadSMSs.TabIndex = 361
        Me.btnReadSMSs.Text = "قراءة الرسائل"
        Me.btnReadSMSs.UseVisualStyleBackColor = True
        '
        'btnClearSms
        '
        Me.btnClearSms.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSms.Location = New System.Drawing.Point(916, 158)
        Me.btnClearSms.Name = "btnClearSms"
        Me.btnClearSms.Size = New System.Drawing.Size(116, 31)
        Me.btnClearSms.TabIndex = 362
        Me.btnClearSms.Text = "مسح الرسائل"
        Me.btnClearSms.UseVisualStyleBackColor = True
        '
        'ErrorNums
        '
        Me.ErrorNums.AllowUserToAddRows = False
        Me.ErrorNums.AllowUserToDeleteRows = False
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorNums.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.ErrorNums.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorNums.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ErrorNums.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.ErrorNums.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ErrorNums.DefaultCellStyle = DataGridViewCellStyle10
        Me.ErrorNums.Location = New System.Drawing.Point(430, 475)
        Me.ErrorNums.Name = "ErrorNums"
        Me.ErrorNums.ReadOnly = True
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ErrorNums.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.ErrorNums.Size = New System.Drawing.Size(461, 102)
        Me.ErrorNums.TabIndex = 363
        '
        'lblBalanceM
        '
        Me.lblBalanceM.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBalanceM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalanceM.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceM.ForeColor = System.Drawing.Color.White
        Me.lblBalanceM.Location = New System.Drawing.Point(157, 9)
        Me.lblBalanceM.Name = "lblBalanceM"
        Me.lblBalanceM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBalanceM.Size = New System.Drawing.Size(87, 27)
        Me.lblBalanceM.TabIndex = 364
        Me.lblBalanceM.Text = "0"
        Me.lblBalanceM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBalanceV
        '
        Me.lblBalanceV.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBalanceV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalanceV.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceV.ForeColor = System.Drawing.Color.White
        Me.lblBalanceV.Location = New System.Drawing.Point(157, 40)
        Me.lblBalanceV.Name = "lblBalanceV"
        Me.lblBalanceV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBalanceV.Size = New System.Drawing.Size(87, 27)
        Me.lblBalanceV.TabIndex = 365
        Me.lblBalanceV.Text = "0"
        Me.lblBalanceV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBalanceE
        '
        Me.lblBalanceE.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBalanceE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalanceE.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceE.ForeColor = System.Drawing.Color.White
        Me.lblBalanceE.Location = New System.Drawing.Point(157, 73)
        Me.lblBalanceE.Name = "lblBalanceE"
        Me.lblBalanceE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBalanceE.Size = New System.Drawing.Size(87, 27)
        Me.lblBalanceE.TabIndex = 366
        Me.lblBalanceE.Text = "0"
        Me.lblBalanceE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnEXcharge2
        '
        Me.btnEXcharge2.Location = New System.Drawing.Point(159, 137)
        Me.btnEXcharge2.Name = "btnEXcharge2"
        Me.btnEXcharge2.Size = New System.Drawing.Size(123, 34)
        Me.btnEXcharge2.TabIndex = 367
        Me.btnEXcharge2.Text = "ادخال شحن جملة"
        Me.btnEXcharge2.UseVisualStyleBackColor = True
        '
        'lblRet01
        '
        Me.lblRet01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRet01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRet01.ForeColor = System.Drawing.Color.White
        Me.lblRet01.Location = New System.Drawing.Point(914, 470)
        Me.lblRet01.Name = "lblRet01"
        Me.lblRet01.Size = New System.Drawing.Size(113, 23)
        Me.lblRet01.TabIndex = 369
        Me.lblRet01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRet01
        '
        Me.btnRet01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRet01.Location = New System.Drawing.Point(914, 433)
        Me.btnRet01.Name = "btnRet01"
        Me.btnRet01.Size = New System.Drawing.Size(113, 34)
        Me.btnRet01.TabIndex = 368
        Me.btnRet01.Text = "اعادة محاولة الشحن"
        Me.btnRet01.UseVisualStyleBackColor = True
        '
        'btnRepSms
        '
        Me.btnRepSms.Location = New System.Drawing.Point(8, 103)
        Me.btnRepSms.Name = "btnRepSms"
        Me.btnRepSms.Size = New System.Drawing.Size(123, 34)
        Me.btnRepSms.TabIndex = 370
        Me.btnRepSms.Text = "تحليل الرسائل"
        Me.btnRepSms.UseVisualStyleBackColor = True
        '
        'btnRepChargs
        '
        Me.btnRepChargs.Location = New System.Drawing.Point(8, 137)
        Me.btnRepChargs.Name = "btnRepChargs"
        Me.btnRepChargs.Size = New System.Drawing.Size(123, 34)
        Me.btnRepChargs.TabIndex = 371
        Me.btnRepChargs.Text = "تحليل الشحن"
        Me.btnRepChargs.UseVisualStyleBackColor = True
        '
        'btnDelConfAll
        '
        Me.btnDelConfAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelConfAll.Location = New System.Drawing.Point(836, 355)
        Me.btnDelConfAll.Name = "btnDelConfAll"
        Me.btnDelConfAll.Size = New System.Drawing.Size(73, 27)
        Me.btnDelConfAll.TabIndex = 372
        Me.btnDelConfAll.Text = "حذف نهائى"
        Me.btnDelConfAll.UseVisualStyleBackColor = True
        '
        'btnDelAll
        '
        Me.btnDelAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelAll.Location = New System.Drawing.Point(936, 496)
        Me.btnDelAll.Name = "btnDelAll"
        Me.btnDelAll.Size = New System.Drawing.Size(73, 27)
        Me.btnDelAll.TabIndex = 373
        Me.btnDelAll.Text = "حذف نهائى"
        Me.btnDelAll.UseVisualStyleBackColor = True
        '
        'lblSheft
        '
        Me.lblSheft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSheft.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSheft.Location = New System.Drawing.Point(448, 40)
        Me.lblSheft.Name = "lblSheft"
        Me.lblSheft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheft.Size = New System.Drawing.Size(74, 27)
        Me.lblSheft.TabIndex = 375
        Me.lblSheft.Text = "0"
        Me.lblSheft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(455, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(67, 19)
        Me.Label14.TabIndex = 374
        Me.Label14.Text = "الشيفت"
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'btnDellWanted
        '
        Me.btnDellWanted.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDellWanted.Location = New System.Drawing.Point(288, 137)
        Me.btnDellWanted.Name = "btnDellWanted"
        Me.btnDellWanted.Size = New System.Drawing.Size(47, 34)
        Me.btnDellWanted.TabIndex = 376
        Me.btnDellWanted.Text = "حذف"
        Me.btnDellWanted.UseVisualStyleBackColor = True
        '
        'btn3GE
        '
        Me.btn3GE.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btn3GE.Location = New System.Drawing.Point(80, 73)
        Me.btn3GE.Name = "btn3GE"
        Me.btn3GE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn3GE.Size = New System.Drawing.Size(32, 24)
        Me.btn3GE.TabIndex = 430
        Me.btn3GE.Text = "3G"
        Me.btn3GE.UseVisualStyleBackColor = False
        '
        'btn3GV
        '
        Me.btn3GV.BackColor = System.Drawing.Color.Red
        Me.btn3GV.Location = New System.Drawing.Point(80, 39)
        Me.btn3GV.Name = "btn3GV"
        Me.btn3GV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn3GV.Size = New System.Drawing.Size(32, 24)
        Me.btn3GV.TabIndex = 431
        Me.btn3GV.Text = "3G"
        Me.btn3GV.UseVisualStyleBackColor = False
        '
        'btn3GM
        '
        Me.btn3GM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btn3GM.Location = New System.Drawing.Point(80, 9)
        Me.btn3GM.Name = "btn3GM"
        Me.btn3GM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn3GM.Size = New System.Drawing.Size(32, 24)
        Me.btn3GM.TabIndex = 432
        Me.btn3GM.Text = "3G"
        Me.btn3GM.UseVisualStyleBackColor = False
        '
        'txtControl
        '
        Me.txtControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtControl.Location = New System.Drawing.Point(938, 407)
        Me.txtControl.Name = "txtControl"
        Me.txtControl.Size = New System.Drawing.Size(71, 20)
        Me.txtControl.TabIndex = 433
        '
        'frmCharge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1044, 602)
        Me.Controls.Add(Me.txtControl)
        Me.Controls.Add(Me.btn3GM)
        Me.Controls.Add(Me.btn3GV)
        Me.Controls.Add(Me.btn3GE)
        Me.Controls.Add(Me.btnDellWanted)
        Me.Controls.Add(Me.lblSheft)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnDelAll)
        Me.Controls.Add(Me.btnDelConfAll)
        Me.Controls.Add(Me.btnRepChargs)
        Me.Controls.Add(Me.btnRepSms)
        Me.Controls.Add(Me.lblRet01)
        Me.Controls.Add(Me.btnRet01)
        Me.Controls.Add(Me.btnEXcharge2)
        Me.Controls.Add(Me.lblBalanceE)
        Me.Controls.Add(Me.lblBalanceV)
        Me.Controls.Add(Me.lblBalanceM)
        Me.Controls.Add(Me.ErrorNums)
        Me.Controls.Add(Me.btnClearSms)
        Me.Controls.Add(Me.btnReadSMSs)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.chkReadME)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblC01)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblC01E)
        Me.Controls.Add(Me.lblSmsCE)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblSmsC)
        Me.Controls.Add(Me.TS)
        Me.Controls.Add(Me.chkE)
        Me.Controls.Add(Me.chkV)
        Me.Controls.Add(Me.chkM)
        Me.Controls.Add(Me.btnCancelCharge)
        Me.Controls.Add(Me.lblDelKid)
        Me.Controls.Add(Me.btnDelConf)
        Me.Controls.Add(Me.lblInfoRet)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lblCSMony)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblCSNum)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ConfNums)
        Me.Controls.Add(Me.WantedNums)
        Me.Controls.Add(Me.btnValueE)
        Me.Controls.Add(Me.btnCkBalance)
        Me.Controls.Add(Me.PE)
        Me.Controls.Add(Me.PV)
        Me.Controls.Add(Me.PM)
        Me.Controls.Add(Me.lblE)
        Me.Controls.Add(Me.lblV)
        Me.Controls.Add(Me.lblM)
        Me.Controls.Add(Me.lbleLogo)
        Me.Controls.Add(Me.lblvLogo)
        Me.Controls.Add(Me.lblmLogo)
        Me.Controls.Add(Me.btnEXcharge)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnConfirmAll)
        Me.Controls.Add(Me.btnReadNums)
        Me.Controls.Add(Me.btnConfNum)
        Me.Controls.Add(Me.RB2)
        Me.Controls.Add(Me.RB1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblKID)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblCClient)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblCBnum)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblCDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblCtime)
        Me.Controls.Add(Me.lblCMony)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblNum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnOKCharge)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCharge"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "شاشة الشحن الرئيسية"
        CType(Me.ConfNums, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WantedNums, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TS.ResumeLayout(False)
        Me.TS.PerformLayout()
        CType(Me.ErrorNums, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
