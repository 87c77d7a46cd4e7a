Partial Class frmChargeS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.SP1 = New System.IO.Ports.SerialPort(Me.components)
        Me.SPE = New System.IO.Ports.SerialPort(Me.components)
        Me.TS1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblC01 = New System.Windows.Forms.Label
        Me.SPV = New System.IO.Ports.SerialPort(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblC01E = New System.Windows.Forms.Label
        Me.lblSmsCE = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblSmsC = New System.Windows.Forms.Label
        Me.TS = New System.Windows.Forms.StatusStrip
        Me.chkV = New System.Windows.Forms.CheckBox
        Me.chkM = New System.Windows.Forms.CheckBox
        Me.btnCancelCharge = New System.Windows.Forms.Button
        Me.lblDelKid = New System.Windows.Forms.Label
        Me.btnDelAll = New System.Windows.Forms.Button
        Me.btnDelConfAll = New System.Windows.Forms.Button
        Me.btnRepChargs = New System.Windows.Forms.Button
        Me.btnRepSms = New System.Windows.Forms.Button
        Me.lblRet01 = New System.Windows.Forms.Label
        Me.btnRet01 = New System.Windows.Forms.Button
        Me.btnEXcharge2 = New System.Windows.Forms.Button
        Me.lblBalanceE = New System.Windows.Forms.Label
        Me.SPM = New System.IO.Ports.SerialPort(Me.components)
        Me.lblSheft = New System.Windows.Forms.Label
        Me.lblBalanceV = New System.Windows.Forms.Label
        Me.lblBalanceM = New System.Windows.Forms.Label
        Me.ErrorNums = New System.Windows.Forms.DataGridView
        Me.btnClearSms = New System.Windows.Forms.Button
        Me.btnReadSMSs = New System.Windows.Forms.Button
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.chkReadME = New System.Windows.Forms.CheckBox
        Me.chkE = New System.Windows.Forms.CheckBox
        Me.lblInfoRet = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblCSMony = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblCSNum = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.ConfNums = New System.Windows.Forms.DataGridView
        Me.btnValueE = New System.Windows.Forms.Button
        Me.btnCkBalance = New System.Windows.Forms.Button
        Me.PE = New System.Windows.Forms.ProgressBar
        Me.PV = New System.Windows.Forms.ProgressBar
        Me.PM = New System.Windows.Forms.ProgressBar
        Me.lblE = New System.Windows.Forms.Label
        Me.lblV = New System.Windows.Forms.Label
        Me.lblM = New System.Windows.Forms.Label
        Me.lbleLogo = New System.Windows.Forms.Label
        Me.lblvLogo = New System.Windows.Forms.Label
        Me.lblmLogo = New System.Windows.Forms.Label
        Me.btnReadNums = New System.Windows.Forms.Button
        Me.btnOKCharge = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtEname = New System.Windows.Forms.ComboBox
        Me.lstTelNums = New System.Windows.Forms.ListBox
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.txtTelNum = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEcode = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.RBE = New System.Windows.Forms.RadioButton
        Me.RBV = New System.Windows.Forms.RadioButton
        Me.RBM = New System.Windows.Forms.RadioButton
        Me.btnEmon15 = New System.Windows.Forms.Button
        Me.btnEmon4 = New System.Windows.Forms.Button
        Me.btnEmon2 = New System.Windows.Forms.Button
        Me.btnEmon10 = New System.Windows.Forms.Button
        Me.btnEmon5 = New System.Windows.Forms.Button
        Me.btnEmon3 = New System.Windows.Forms.Button
        Me.btnAddNumber = New System.Windows.Forms.Button
        Me.txtNumber = New System.Windows.Forms.TextBox
        Me.lblClientName = New System.Windows.Forms.Label
        Me.txtEmony = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Prev = New System.Windows.Forms.Panel
        Me.GbEts = New System.Windows.Forms.GroupBox
        Me.RB03 = New System.Windows.Forms.RadioButton
        Me.RB02 = New System.Windows.Forms.RadioButton
        Me.RB01 = New System.Windows.Forms.RadioButton
        Me.btnNO = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtPrevMony = New System.Windows.Forms.TextBox
        Me.btnOKPrev = New System.Windows.Forms.Button
        Me.txtNumPrev = New System.Windows.Forms.TextBox
        Me.btnSmsE = New System.Windows.Forms.Button
        Me.btnSmsV = New System.Windows.Forms.Button
        Me.btnSmsM = New System.Windows.Forms.Button
        Me.btnImpSms = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btn3GM = New System.Windows.Forms.Button
        Me.btn3GV = New System.Windows.Forms.Button
        Me.btn3GE = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.txtControl = New System.Windows.Forms.TextBox
        Me.TS.SuspendLayout()
        CType(Me.ErrorNums, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConfNums, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Prev.SuspendLayout()
        Me.GbEts.SuspendLayout()
        Me.SuspendLayout()
        '
        'SPE
        '
        Me.SPE.PortName = "COM2"
        '
        'TS1
        '
        Me.TS1.Name = "TS1"
        Me.TS1.Size = New System.Drawing.Size(0, 17)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(449, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(67, 19)
        Me.Label14.TabIndex = 448
        Me.Label14.Text = "الشيفت"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(977, 231)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(67, 31)
        Me.Label1.TabIndex = 427
        Me.Label1.Text = "محاولة فاشلة"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(977, 197)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(67, 31)
        Me.Label2.TabIndex = 425
        Me.Label2.Text = "محاولة ناجحة"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblC01
        '
        Me.lblC01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblC01.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblC01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC01.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC01.ForeColor = System.Drawing.Color.White
        Me.lblC01.Location = New System.Drawing.Point(921, 198)
        Me.lblC01.Name = "lblC01"
        Me.lblC01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblC01.Size = New System.Drawing.Size(53, 27)
        Me.lblC01.TabIndex = 426
        Me.lblC01.Text = "0"
        Me.lblC01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SPV
        '
        Me.SPV.PortName = "COM3"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(937, 344)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(92, 17)
        Me.Label5.TabIndex = 432
        Me.Label5.Text = "رسائل أخطاء"
        '
        'lblC01E
        '
        Me.lblC01E.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblC01E.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblC01E.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC01E.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC01E.ForeColor = System.Drawing.Color.White
        Me.lblC01E.Location = New System.Drawing.Point(921, 231)
        Me.lblC01E.Name = "lblC01E"
        Me.lblC01E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblC01E.Size = New System.Drawing.Size(53, 27)
        Me.lblC01E.TabIndex = 428
        Me.lblC01E.Text = "0"
        Me.lblC01E.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSmsCE
        '
        Me.lblSmsCE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSmsCE.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSmsCE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSmsCE.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSmsCE.ForeColor = System.Drawing.Color.White
        Me.lblSmsCE.Location = New System.Drawing.Point(938, 366)
        Me.lblSmsCE.Name = "lblSmsCE"
        Me.lblSmsCE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSmsCE.Size = New System.Drawing.Size(84, 27)
        Me.lblSmsCE.TabIndex = 431
        Me.lblSmsCE.Text = "0"
        Me.lblSmsCE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(937, 283)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(97, 17)
        Me.Label10.TabIndex = 430
        Me.Label10.Text = "رسائل سليمة"
        '
        'lblSmsC
        '
        Me.lblSmsC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSmsC.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSmsC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSmsC.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSmsC.ForeColor = System.Drawing.Color.White
        Me.lblSmsC.Location = New System.Drawing.Point(938, 305)
        Me.lblSmsC.Name = "lblSmsC"
        Me.lblSmsC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSmsC.Size = New System.Drawing.Size(84, 27)
        Me.lblSmsC.TabIndex = 429
        Me.lblSmsC.Text = "0"
        Me.lblSmsC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TS
        '
        Me.TS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS1})
        Me.TS.Location = New System.Drawing.Point(0, 590)
        Me.TS.Name = "TS"
        Me.TS.Size = New System.Drawing.Size(1078, 22)
        Me.TS.TabIndex = 424
        '
        'chkV
        '
        Me.chkV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkV.AutoSize = True
        Me.chkV.BackColor = System.Drawing.Color.Red
        Me.chkV.Location = New System.Drawing.Point(513, 359)
        Me.chkV.Name = "chkV"
        Me.chkV.Size = New System.Drawing.Size(61, 17)
        Me.chkV.TabIndex = 422
        Me.chkV.Text = "فودافون"
        Me.chkV.UseVisualStyleBackColor = False
        Me.chkV.Visible = False
        '
        'chkM
        '
        Me.chkM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkM.AutoSize = True
        Me.chkM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkM.Location = New System.Drawing.Point(577, 359)
        Me.chkM.Name = "chkM"
        Me.chkM.Size = New System.Drawing.Size(60, 17)
        Me.chkM.TabIndex = 421
        Me.chkM.Text = "موبينيل"
        Me.chkM.UseVisualStyleBackColor = False
        Me.chkM.Visible = False
        '
        'btnCancelCharge
        '
        Me.btnCancelCharge.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancelCharge.Location = New System.Drawing.Point(668, 350)
        Me.btnCancelCharge.Name = "btnCancelCharge"
        Me.btnCancelCharge.Size = New System.Drawing.Size(92, 50)
        Me.btnCancelCharge.TabIndex = 420
        Me.btnCancelCharge.Text = "ايقاف عملية الشحن"
        Me.btnCancelCharge.UseVisualStyleBackColor = True
        '
        'lblDelKid
        '
        Me.lblDelKid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDelKid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDelKid.ForeColor = System.Drawing.Color.White
        Me.lblDelKid.Location = New System.Drawing.Point(766, 364)
        Me.lblDelKid.Name = "lblDelKid"
        Me.lblDelKid.Size = New System.Drawing.Size(66, 23)
        Me.lblDelKid.TabIndex = 419
        Me.lblDelKid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDelAll
        '
        Me.btnDelAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelAll.Location = New System.Drawing.Point(938, 500)
        Me.btnDelAll.Name = "btnDelAll"
        Me.btnDelAll.Size = New System.Drawing.Size(73, 27)
        Me.btnDelAll.TabIndex = 447
        Me.btnDelAll.Text = "حذف نهائى"
        Me.btnDelAll.UseVisualStyleBackColor = True
        '
        'btnDelConfAll
        '
        Me.btnDelConfAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelConfAll.Location = New System.Drawing.Point(838, 362)
        Me.btnDelConfAll.Name = "btnDelConfAll"
        Me.btnDelConfAll.Size = New System.Drawing.Size(73, 27)
        Me.btnDelConfAll.TabIndex = 446
        Me.btnDelConfAll.Text = "حذف نهائى"
        Me.btnDelConfAll.UseVisualStyleBackColor = True
        '
        'btnRepChargs
        '
        Me.btnRepChargs.Location = New System.Drawing.Point(139, 147)
        Me.btnRepChargs.Name = "btnRepChargs"
        Me.btnRepChargs.Size = New System.Drawing.Size(123, 34)
        Me.btnRepChargs.TabIndex = 445
        Me.btnRepChargs.Text = "تحليل الشحن"
        Me.btnRepChargs.UseVisualStyleBackColor = True
        '
        'btnRepSms
        '
        Me.btnRepSms.Location = New System.Drawing.Point(10, 107)
        Me.btnRepSms.Name = "btnRepSms"
        Me.btnRepSms.Size = New System.Drawing.Size(123, 34)
        Me.btnRepSms.TabIndex = 444
        Me.btnRepSms.Text = "رسائل المبيعات"
        Me.btnRepSms.UseVisualStyleBackColor = True
        '
        'lblRet01
        '
        Me.lblRet01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRet01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRet01.ForeColor = System.Drawing.Color.White
        Me.lblRet01.Location = New System.Drawing.Point(916, 474)
        Me.lblRet01.Name = "lblRet01"
        Me.lblRet01.Size = New System.Drawing.Size(113, 23)
        Me.lblRet01.TabIndex = 443
        Me.lblRet01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRet01
        '
        Me.btnRet01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRet01.Location = New System.Drawing.Point(916, 437)
        Me.btnRet01.Name = "btnRet01"
        Me.btnRet01.Size = New System.Drawing.Size(113, 34)
        Me.btnRet01.TabIndex = 442
        Me.btnRet01.Text = "اعادة محاولة الشحن"
        Me.btnRet01.UseVisualStyleBackColor = True
        '
        'btnEXcharge2
        '
        Me.btnEXcharge2.Location = New System.Drawing.Point(139, 107)
        Me.btnEXcharge2.Name = "btnEXcharge2"
        Me.btnEXcharge2.Size = New System.Drawing.Size(123, 34)
        Me.btnEXcharge2.TabIndex = 441
        Me.btnEXcharge2.Text = "ادخال شحن جملة"
        Me.btnEXcharge2.UseVisualStyleBackColor = True
        '
        'lblBalanceE
        '
        Me.lblBalanceE.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBalanceE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalanceE.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceE.ForeColor = System.Drawing.Color.White
        Me.lblBalanceE.Location = New System.Drawing.Point(349, 77)
        Me.lblBalanceE.Name = "lblBalanceE"
        Me.lblBalanceE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBalanceE.Size = New System.Drawing.Size(87, 27)
        Me.lblBalanceE.TabIndex = 440
        Me.lblBalanceE.Text = "0"
        Me.lblBalanceE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SPM
        '
        Me.SPM.PortName = "COM4"
        '
        'lblSheft
        '
        Me.lblSheft.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSheft.Location = New System.Drawing.Point(442, 44)
        Me.lblSheft.Name = "lblSheft"
        Me.lblSheft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheft.Size = New System.Drawing.Size(74, 27)
        Me.lblSheft.TabIndex = 449
        Me.lblSheft.Text = "0"
        Me.lblSheft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBalanceV
        '
        Me.lblBalanceV.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBalanceV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalanceV.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceV.ForeColor = System.Drawing.Color.White
        Me.lblBalanceV.Location = New System.Drawing.Point(349, 44)
        Me.lblBalanceV.Name = "lblBalanceV"
        Me.lblBalanceV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBalanceV.Size = New System.Drawing.Size(87, 27)
        Me.lblBalanceV.TabIndex = 439
        Me.lblBalanceV.Text = "0"
        Me.lblBalanceV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBalanceM
        '
        Me.lblBalanceM.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBalanceM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalanceM.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceM.ForeColor = System.Drawing.Color.White
        Me.lblBalanceM.Location = New System.Drawing.Point(349, 13)
        Me.lblBalanceM.Name = "lblBalanceM"
        Me.lblBalanceM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBalanceM.Size = New System.Drawing.Size(87, 27)
        Me.lblBalanceM.TabIndex = 438
        Me.lblBalanceM.Text = "0"
        Me.lblBalanceM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ErrorNums
        '
        Me.ErrorNums.AllowUserToAddRows = False
        Me.ErrorNums.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorNums.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ErrorNums.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorNums.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ErrorNums.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.ErrorNums.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ErrorNums.DefaultCellStyle = DataGridViewCellStyle3
        Me.ErrorNums.Location = New System.Drawing.Point(429, 477)
        Me.ErrorNums.Name = "ErrorNums"
        Me.ErrorNums.ReadOnly = True
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ErrorNums.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.ErrorNums.Size = New System.Drawing.Size(461, 101)
        Me.ErrorNums.TabIndex = 437
        '
        'btnClearSms
        '
        Me.btnClearSms.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSms.Location = New System.Drawing.Point(918, 162)
        Me.btnClearSms.Name = "btnClearSms"
        Me.btnClearSms.Size = New System.Drawing.Size(116, 31)
        Me.btnClearSms.TabIndex = 436
        Me.btnClearSms.Text = "مسح الرسائل"
        Me.btnClearSms.UseVisualStyleBackColor = True
        '
        'btnReadSMSs
        '
        Me.btnReadSMSs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReadSMSs.Location = New System.Drawing.Point(918, 132)
        Me.btnReadSMSs.Name = "btnReadSMSs"
        Me.btnReadSMSs.Size = New System.Drawing.Size(116, 31)
        Me.btnReadSMSs.TabIndex = 435
        Me.btnReadSMSs.Text = "قراءة الرسائل"
        Me.btnReadSMSs.UseVisualStyleBackColor = True
        '
        'txtInfo
        '
        Me.txtInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(14, 454)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo.Size = New System.Drawing.Size(412, 124)
        Me.txtInfo.TabIndex = 434
        '
        'chkReadME
        '
        Me.chkReadME.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReadME.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReadME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkReadME.Location = New System.Drawing.Point(896, 550)
        Me.chkReadME.Name = "chkReadME"
        Me.chkReadME.Size = New System.Drawing.Size(141, 28)
        Me.chkReadME.TabIndex = 433
        Me.chkReadME.Text = "قراءة رسائل الجهاز"
        Me.chkReadME.UseVisualStyleBackColor = True
        '
        'chkE
        '
        Me.chkE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkE.AutoSize = True
        Me.chkE.BackColor = System.Drawing.Color.Lime
        Me.chkE.Location = New System.Drawing.Point(447, 359)
        Me.chkE.Name = "chkE"
        Me.chkE.Size = New System.Drawing.Size(60, 17)
        Me.chkE.TabIndex = 423
        Me.chkE.Text = "اتصالات"
        Me.chkE.UseVisualStyleBackColor = False
        Me.chkE.Visible = False
        '
        'lblInfoRet
        '
        Me.lblInfoRet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInfoRet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfoRet.ForeColor = System.Drawing.Color.White
        Me.lblInfoRet.Location = New System.Drawing.Point(440, 430)
        Me.lblInfoRet.Name = "lblInfoRet"
        Me.lblInfoRet.Size = New System.Drawing.Size(379, 44)
        Me.lblInfoRet.TabIndex = 417
        Me.lblInfoRet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(825, 446)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 17)
        Me.Label17.TabIndex = 416
        Me.Label17.Text = "رد الشبكة"
        '
        'lblCSMony
        '
        Me.lblCSMony.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCSMony.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCSMony.ForeColor = System.Drawing.Color.White
        Me.lblCSMony.Location = New System.Drawing.Point(440, 405)
        Me.lblCSMony.Name = "lblCSMony"
        Me.lblCSMony.Size = New System.Drawing.Size(100, 23)
        Me.lblCSMony.TabIndex = 415
        Me.lblCSMony.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(538, 407)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 17)
        Me.Label15.TabIndex = 414
        Me.Label15.Text = "المبلغ"
        '
        'lblCSNum
        '
        Me.lblCSNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCSNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCSNum.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCSNum.ForeColor = System.Drawing.Color.White
        Me.lblCSNum.Location = New System.Drawing.Point(586, 405)
        Me.lblCSNum.Name = "lblCSNum"
        Me.lblCSNum.Size = New System.Drawing.Size(138, 23)
        Me.lblCSNum.TabIndex = 413
        Me.lblCSNum.Text = "#"
        Me.lblCSNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(728, 408)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 16)
        Me.Label12.TabIndex = 412
        Me.Label12.Text = "الرقم الجارى الشحن لة"
        '
        'ConfNums
        '
        Me.ConfNums.AllowUserToAddRows = False
        Me.ConfNums.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfNums.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.ConfNums.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfNums.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ConfNums.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.ConfNums.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ConfNums.DefaultCellStyle = DataGridViewCellStyle7
        Me.ConfNums.Location = New System.Drawing.Point(449, 181)
        Me.ConfNums.Name = "ConfNums"
        Me.ConfNums.ReadOnly = True
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ConfNums.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.ConfNums.Size = New System.Drawing.Size(466, 162)
        Me.ConfNums.TabIndex = 410
        '
        'btnValueE
        '
        Me.btnValueE.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnValueE.Location = New System.Drawing.Point(297, 77)
        Me.btnValueE.Name = "btnValueE"
        Me.btnValueE.Size = New System.Drawing.Size(40, 23)
        Me.btnValueE.TabIndex = 408
        Me.btnValueE.Text = "رصيد"
        Me.btnValueE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnValueE.UseVisualStyleBackColor = False
        '
        'btnCkBalance
        '
        Me.btnCkBalance.BackColor = System.Drawing.Color.Red
        Me.btnCkBalance.Location = New System.Drawing.Point(297, 44)
        Me.btnCkBalance.Name = "btnCkBalance"
        Me.btnCkBalance.Size = New System.Drawing.Size(40, 23)
        Me.btnCkBalance.TabIndex = 407
        Me.btnCkBalance.Text = "رصيد"
        Me.btnCkBalance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCkBalance.UseVisualStyleBackColor = False
        '
        'PE
        '
        Me.PE.Location = New System.Drawing.Point(185, 77)
        Me.PE.Maximum = 30
        Me.PE.Name = "PE"
        Me.PE.Size = New System.Drawing.Size(66, 23)
        Me.PE.Step = 1
        Me.PE.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PE.TabIndex = 406
        '
        'PV
        '
        Me.PV.Location = New System.Drawing.Point(185, 44)
        Me.PV.Maximum = 30
        Me.PV.Name = "PV"
        Me.PV.Size = New System.Drawing.Size(66, 23)
        Me.PV.Step = 1
        Me.PV.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PV.TabIndex = 405
        '
        'PM
        '
        Me.PM.Location = New System.Drawing.Point(185, 13)
        Me.PM.Maximum = 30
        Me.PM.Name = "PM"
        Me.PM.Size = New System.Drawing.Size(66, 23)
        Me.PM.Step = 1
        Me.PM.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PM.TabIndex = 404
        '
        'lblE
        '
        Me.lblE.AutoSize = True
        Me.lblE.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblE.Location = New System.Drawing.Point(131, 82)
        Me.lblE.Name = "lblE"
        Me.lblE.Size = New System.Drawing.Size(15, 13)
        Me.lblE.TabIndex = 403
        Me.lblE.Text = "#"
        '
        'lblV
        '
        Me.lblV.AutoSize = True
        Me.lblV.BackColor = System.Drawing.Color.Red
        Me.lblV.Location = New System.Drawing.Point(131, 48)
        Me.lblV.Name = "lblV"
        Me.lblV.Size = New System.Drawing.Size(15, 13)
        Me.lblV.TabIndex = 402
        Me.lblV.Text = "#"
        '
        'lblM
        '
        Me.lblM.AutoSize = True
        Me.lblM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblM.Location = New System.Drawing.Point(131, 18)
        Me.lblM.Name = "lblM"
        Me.lblM.Size = New System.Drawing.Size(15, 13)
        Me.lblM.TabIndex = 401
        Me.lblM.Text = "#"
        '
        'lbleLogo
        '
        Me.lbleLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbleLogo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleLogo.Location = New System.Drawing.Point(42, 78)
        Me.lbleLogo.Name = "lbleLogo"
        Me.lbleLogo.Size = New System.Drawing.Size(303, 23)
        Me.lbleLogo.TabIndex = 400
        Me.lbleLogo.Text = "اتصالات"
        Me.lbleLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblvLogo
        '
        Me.lblvLogo.BackColor = System.Drawing.Color.Red
        Me.lblvLogo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvLogo.Location = New System.Drawing.Point(42, 44)
        Me.lblvLogo.Name = "lblvLogo"
        Me.lblvLogo.Size = New System.Drawing.Size(301, 23)
        Me.lblvLogo.TabIndex = 399
        Me.lblvLogo.Text = "فودافون"
        Me.lblvLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblmLogo
        '
        Me.lblmLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.lblmLogo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmLogo.Location = New System.Drawing.Point(42, 13)
        Me.lblmLogo.Name = "lblmLogo"
        Me.lblmLogo.Size = New System.Drawing.Size(301, 23)
        Me.lblmLogo.TabIndex = 398
        Me.lblmLogo.Text = "موبينيل"
        Me.lblmLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnReadNums
        '
        Me.btnReadNums.Location = New System.Drawing.Point(268, 107)
        Me.btnReadNums.Name = "btnReadNums"
        Me.btnReadNums.Size = New System.Drawing.Size(108, 74)
        Me.btnReadNums.TabIndex = 394
        Me.btnReadNums.Text = "تحديث الارقام من قاعدة البيانات"
        Me.btnReadNums.UseVisualStyleBackColor = True
        '
        'btnOKCharge
        '
        Me.btnOKCharge.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOKCharge.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOKCharge.Location = New System.Drawing.Point(440, 350)
        Me.btnOKCharge.Name = "btnOKCharge"
        Me.btnOKCharge.Size = New System.Drawing.Size(207, 50)
        Me.btnOKCharge.TabIndex = 411
        Me.btnOKCharge.Text = "قم بشحن القائمة"
        Me.btnOKCharge.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOKCharge.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(61, 272)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(64, 33)
        Me.btnSearch.TabIndex = 460
        Me.btnSearch.Text = "بحث"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'txtEname
        '
        Me.txtEname.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEname.FormattingEnabled = True
        Me.txtEname.Location = New System.Drawing.Point(10, 231)
        Me.txtEname.Name = "txtEname"
        Me.txtEname.Size = New System.Drawing.Size(349, 33)
        Me.txtEname.TabIndex = 451
        '
        'lstTelNums
        '
        Me.lstTelNums.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTelNums.FormattingEnabled = True
        Me.lstTelNums.ItemHeight = 25
        Me.lstTelNums.Location = New System.Drawing.Point(131, 316)
        Me.lstTelNums.Name = "lstTelNums"
        Me.lstTelNums.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstTelNums.Size = New System.Drawing.Size(228, 129)
        Me.lstTelNums.Sorted = True
        Me.lstTelNums.TabIndex = 459
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDel.Location = New System.Drawing.Point(10, 190)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(64, 33)
        Me.btnDel.TabIndex = 458
        Me.btnDel.Text = "حذف"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.Green
        Me.btnSave.Location = New System.Drawing.Point(117, 191)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(64, 33)
        Me.btnSave.TabIndex = 457
        Me.btnSave.Text = "حفظ"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(187, 192)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(64, 33)
        Me.btnNew.TabIndex = 456
        Me.btnNew.Text = "جديد"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'txtTelNum
        '
        Me.txtTelNum.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelNum.Location = New System.Drawing.Point(131, 270)
        Me.txtTelNum.Name = "txtTelNum"
        Me.txtTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTelNum.Size = New System.Drawing.Size(228, 40)
        Me.txtTelNum.TabIndex = 452
        Me.txtTelNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(365, 279)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(47, 19)
        Me.Label3.TabIndex = 455
        Me.Label3.Text = "الرقم"
        '
        'txtEcode
        '
        Me.txtEcode.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEcode.Location = New System.Drawing.Point(264, 192)
        Me.txtEcode.Name = "txtEcode"
        Me.txtEcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEcode.Size = New System.Drawing.Size(95, 33)
        Me.txtEcode.TabIndex = 450
        Me.txtEcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(360, 238)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(83, 17)
        Me.Label4.TabIndex = 454
        Me.Label4.Text = "اسم العميل"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(358, 197)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(78, 17)
        Me.Label6.TabIndex = 453
        Me.Label6.Text = "كود العميل"
        '
        'RBE
        '
        Me.RBE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RBE.AutoSize = True
        Me.RBE.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBE.ForeColor = System.Drawing.Color.Lime
        Me.RBE.Location = New System.Drawing.Point(928, 94)
        Me.RBE.Name = "RBE"
        Me.RBE.Size = New System.Drawing.Size(138, 39)
        Me.RBE.TabIndex = 474
        Me.RBE.TabStop = True
        Me.RBE.Text = "اتصالات"
        Me.RBE.UseVisualStyleBackColor = True
        '
        'RBV
        '
        Me.RBV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RBV.AutoSize = True
        Me.RBV.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBV.ForeColor = System.Drawing.Color.Red
        Me.RBV.Location = New System.Drawing.Point(921, 49)
        Me.RBV.Name = "RBV"
        Me.RBV.Size = New System.Drawing.Size(145, 39)
        Me.RBV.TabIndex = 473
        Me.RBV.TabStop = True
        Me.RBV.Text = "فودافون"
        Me.RBV.UseVisualStyleBackColor = True
        '
        'RBM
        '
        Me.RBM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RBM.AutoSize = True
        Me.RBM.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBM.Location = New System.Drawing.Point(933, 4)
        Me.RBM.Name = "RBM"
        Me.RBM.Size = New System.Drawing.Size(133, 39)
        Me.RBM.TabIndex = 472
        Me.RBM.TabStop = True
        Me.RBM.Text = "موبينيل"
        Me.RBM.UseVisualStyleBackColor = True
        '
        'btnEmon15
        '
        Me.btnEmon15.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon15.Location = New System.Drawing.Point(533, 105)
        Me.btnEmon15.Name = "btnEmon15"
        Me.btnEmon15.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon15.TabIndex = 471
        Me.btnEmon15.Text = "15"
        Me.btnEmon15.UseVisualStyleBackColor = True
        '
        'btnEmon4
        '
        Me.btnEmon4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon4.Location = New System.Drawing.Point(570, 79)
        Me.btnEmon4.Name = "btnEmon4"
        Me.btnEmon4.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon4.TabIndex = 470
        Me.btnEmon4.Text = "4"
        Me.btnEmon4.UseVisualStyleBackColor = True
        '
        'btnEmon2
        '
        Me.btnEmon2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon2.Location = New System.Drawing.Point(570, 53)
        Me.btnEmon2.Name = "btnEmon2"
        Me.btnEmon2.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon2.TabIndex = 469
        Me.btnEmon2.Text = "2"
        Me.btnEmon2.UseVisualStyleBackColor = True
        '
        'btnEmon10
        '
        Me.btnEmon10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon10.Location = New System.Drawing.Point(570, 105)
        Me.btnEmon10.Name = "btnEmon10"
        Me.btnEmon10.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon10.TabIndex = 468
        Me.btnEmon10.Text = "10"
        Me.btnEmon10.UseVisualStyleBackColor = True
        '
        'btnEmon5
        '
        Me.btnEmon5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon5.Location = New System.Drawing.Point(533, 79)
        Me.btnEmon5.Name = "btnEmon5"
        Me.btnEmon5.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon5.TabIndex = 467
        Me.btnEmon5.Text = "5"
        Me.btnEmon5.UseVisualStyleBackColor = True
        '
        'btnEmon3
        '
        Me.btnEmon3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon3.Location = New System.Drawing.Point(533, 53)
        Me.btnEmon3.Name = "btnEmon3"
        Me.btnEmon3.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon3.TabIndex = 466
        Me.btnEmon3.Text = "3"
        Me.btnEmon3.UseVisualStyleBackColor = True
        '
        'btnAddNumber
        '
        Me.btnAddNumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddNumber.Location = New System.Drawing.Point(613, 99)
        Me.btnAddNumber.Name = "btnAddNumber"
        Me.btnAddNumber.Size = New System.Drawing.Size(277, 42)
        Me.btnAddNumber.TabIndex = 465
        Me.btnAddNumber.Text = "اضافة"
        Me.btnAddNumber.UseVisualStyleBackColor = True
        '
        'txtNumber
        '
        Me.txtNumber.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumber.Location = New System.Drawing.Point(691, 56)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumber.Size = New System.Drawing.Size(199, 40)
        Me.txtNumber.TabIndex = 461
        '
        'lblClientName
        '
        Me.lblClientName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientName.ForeColor = System.Drawing.Color.White
        Me.lblClientName.Location = New System.Drawing.Point(697, 16)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblClientName.Size = New System.Drawing.Size(198, 25)
        Me.lblClientName.TabIndex = 464
        Me.lblClientName.Text = "#"
        Me.lblClientName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmony
        '
        Me.txtEmony.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEmony.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmony.Location = New System.Drawing.Point(613, 56)
        Me.txtEmony.Name = "txtEmony"
        Me.txtEmony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmony.Size = New System.Drawing.Size(72, 40)
        Me.txtEmony.TabIndex = 462
        Me.txtEmony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(547, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(150, 19)
        Me.Label7.TabIndex = 463
        Me.Label7.Text = "مطلوب شحن مبلغ"
        '
        'Prev
        '
        Me.Prev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Prev.BackColor = System.Drawing.Color.Maroon
        Me.Prev.Controls.Add(Me.GbEts)
        Me.Prev.Controls.Add(Me.btnNO)
        Me.Prev.Controls.Add(Me.TextBox1)
        Me.Prev.Controls.Add(Me.txtPrevMony)
        Me.Prev.Controls.Add(Me.btnOKPrev)
        Me.Prev.Controls.Add(Me.txtNumPrev)
        Me.Prev.Location = New System.Drawing.Point(1, 1)
        Me.Prev.Name = "Prev"
        Me.Prev.Size = New System.Drawing.Size(1076, 583)
        Me.Prev.TabIndex = 475
        Me.Prev.Visible = False
        '
        'GbEts
        '
        Me.GbEts.BackColor = System.Drawing.Color.Lime
        Me.GbEts.Controls.Add(Me.RB03)
        Me.GbEts.Controls.Add(Me.RB02)
        Me.GbEts.Controls.Add(Me.RB01)
        Me.GbEts.Location = New System.Drawing.Point(836, 340)
        Me.GbEts.Name = "GbEts"
        Me.GbEts.Size = New System.Drawing.Size(109, 99)
        Me.GbEts.TabIndex = 622
        Me.GbEts.TabStop = False
        '
        'RB03
        '
        Me.RB03.AutoSize = True
        Me.RB03.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB03.Location = New System.Drawing.Point(34, 71)
        Me.RB03.Name = "RB03"
        Me.RB03.Size = New System.Drawing.Size(62, 20)
        Me.RB03.TabIndex = 396
        Me.RB03.Text = "دقائق"
        Me.RB03.UseVisualStyleBackColor = True
        '
        'RB02
        '
        Me.RB02.AutoSize = True
        Me.RB02.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB02.Location = New System.Drawing.Point(18, 42)
        Me.RB02.Name = "RB02"
        Me.RB02.Size = New System.Drawing.Size(78, 20)
        Me.RB02.TabIndex = 395
        Me.RB02.Text = "ميكسات"
        Me.RB02.UseVisualStyleBackColor = True
        '
        'RB01
        '
        Me.RB01.AutoSize = True
        Me.RB01.Checked = True
        Me.RB01.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB01.Location = New System.Drawing.Point(40, 16)
        Me.RB01.Name = "RB01"
        Me.RB01.Size = New System.Drawing.Size(56, 20)
        Me.RB01.TabIndex = 394
        Me.RB01.TabStop = True
        Me.RB01.Text = "رصيد"
        Me.RB01.UseVisualStyleBackColor = True
        '
        'btnNO
        '
        Me.btnNO.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNO.Location = New System.Drawing.Point(361, 24)
        Me.btnNO.Name = "btnNO"
        Me.btnNO.Size = New System.Drawing.Size(154, 83)
        Me.btnNO.TabIndex = 420
        Me.btnNO.Text = "الغاء"
        Me.btnNO.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 40.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox1.Location = New System.Drawing.Point(869, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox1.Size = New System.Drawing.Size(195, 68)
        Me.TextBox1.TabIndex = 417
        Me.TextBox1.Text = "قطاعى"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrevMony
        '
        Me.txtPrevMony.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtPrevMony.Font = New System.Drawing.Font("Microsoft Sans Serif", 40.0!, System.Drawing.FontStyle.Bold)
        Me.txtPrevMony.Location = New System.Drawing.Point(9, 18)
        Me.txtPrevMony.Name = "txtPrevMony"
        Me.txtPrevMony.ReadOnly = True
        Me.txtPrevMony.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtPrevMony.Size = New System.Drawing.Size(195, 68)
        Me.txtPrevMony.TabIndex = 416
        Me.txtPrevMony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnOKPrev
        '
        Me.btnOKPrev.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOKPrev.Location = New System.Drawing.Point(521, 23)
        Me.btnOKPrev.Name = "btnOKPrev"
        Me.btnOKPrev.Size = New System.Drawing.Size(187, 83)
        Me.btnOKPrev.TabIndex = 415
        Me.btnOKPrev.Text = "موافق"
        Me.btnOKPrev.UseVisualStyleBackColor = True
        '
        'txtNumPrev
        '
        Me.txtNumPrev.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumPrev.Font = New System.Drawing.Font("Microsoft Sans Serif", 120.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumPrev.Location = New System.Drawing.Point(9, 118)
        Me.txtNumPrev.Name = "txtNumPrev"
        Me.txtNumPrev.ReadOnly = True
        Me.txtNumPrev.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNumPrev.Size = New System.Drawing.Size(1055, 189)
        Me.txtNumPrev.TabIndex = 414
        Me.txtNumPrev.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSmsE
        '
        Me.btnSmsE.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSmsE.Location = New System.Drawing.Point(0, 77)
        Me.btnSmsE.Name = "btnSmsE"
        Me.btnSmsE.Size = New System.Drawing.Size(40, 23)
        Me.btnSmsE.TabIndex = 476
        Me.btnSmsE.Text = "CALL"
        Me.btnSmsE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSmsE.UseVisualStyleBackColor = False
        '
        'btnSmsV
        '
        Me.btnSmsV.BackColor = System.Drawing.Color.Red
        Me.btnSmsV.Location = New System.Drawing.Point(0, 44)
        Me.btnSmsV.Name = "btnSmsV"
        Me.btnSmsV.Size = New System.Drawing.Size(40, 23)
        Me.btnSmsV.TabIndex = 477
        Me.btnSmsV.Text = "SMS"
        Me.btnSmsV.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSmsV.UseVisualStyleBackColor = False
        '
        'btnSmsM
        '
        Me.btnSmsM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSmsM.Location = New System.Drawing.Point(0, 13)
        Me.btnSmsM.Name = "btnSmsM"
        Me.btnSmsM.Size = New System.Drawing.Size(40, 23)
        Me.btnSmsM.TabIndex = 478
        Me.btnSmsM.Text = "CALL"
        Me.btnSmsM.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSmsM.UseVisualStyleBackColor = False
        '
        'btnImpSms
        '
        Me.btnImpSms.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnImpSms.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImpSms.Location = New System.Drawing.Point(10, 145)
        Me.btnImpSms.Name = "btnImpSms"
        Me.btnImpSms.Size = New System.Drawing.Size(123, 36)
        Me.btnImpSms.TabIndex = 479
        Me.btnImpSms.Text = "رسائل المشتريات"
        Me.btnImpSms.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'btn3GM
        '
        Me.btn3GM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btn3GM.Location = New System.Drawing.Point(257, 13)
        Me.btn3GM.Name = "btn3GM"
        Me.btn3GM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn3GM.Size = New System.Drawing.Size(32, 24)
        Me.btn3GM.TabIndex = 482
        Me.btn3GM.Text = "3G"
        Me.btn3GM.UseVisualStyleBackColor = False
        '
        'btn3GV
        '
        Me.btn3GV.BackColor = System.Drawing.Color.Red
        Me.btn3GV.Location = New System.Drawing.Point(257, 43)
        Me.btn3GV.Name = "btn3GV"
        Me.btn3GV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn3GV.Size = New System.Drawing.Size(32, 24)
        Me.btn3GV.TabIndex = 481
        Me.btn3GV.Text = "3G"
        Me.btn3GV.UseVisualStyleBackColor = False
        '
        'btn3GE
        '
        Me.btn3GE.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btn3GE.Location = New System.Drawing.Point(257, 77)
        Me.btn3GE.Name = "btn3GE"
        Me.btn3GE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn3GE.Size = New System.Drawing.Size(32, 24)
        Me.btn3GE.TabIndex = 480
        Me.btn3GE.Text = "3G"
        Me.btn3GE.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreview.Location = New System.Drawing.Point(14, 344)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(107, 61)
        Me.btnPreview.TabIndex = 565
        Me.btnPreview.Text = "شاشة العرض"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'txtControl
        '
        Me.txtControl.Location = New System.Drawing.Point(940, 404)
        Me.txtControl.Name = "txtControl"
        Me.txtControl.Size = New System.Drawing.Size(71, 20)
        Me.txtControl.TabIndex = 566
        '
        'frmChargeS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1078, 612)
        Me.Controls.Add(Me.Prev)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btn3GM)
        Me.Controls.Add(Me.btn3GV)
        Me.Controls.Add(Me.btn3GE)
        Me.Controls.Add(Me.btnImpSms)
        Me.Controls.Add(Me.btnSmsM)
        Me.Controls.Add(Me.btnSmsV)
        Me.Controls.Add(Me.btnSmsE)
        Me.Controls.Add(Me.RBE)
        Me.Controls.Add(Me.RBV)
        Me.Controls.Add(Me.RBM)
        Me.Controls.Add(Me.btnEmon15)
        Me.Controls.Add(Me.btnEmon4)
        Me.Controls.Add(Me.btnEmon2)
        Me.Controls.Add(Me.btnEmon10)
        Me.Controls.Add(Me.btnEmon5)
        Me.Controls.Add(Me.btnEmon3)
        Me.Controls.Add(Me.btnAddNumber)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.lblClientName)
        Me.Controls.Add(Me.txtEmony)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.txtEname)
        Me.Controls.Add(Me.lstTelNums)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.txtTelNum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtEcode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblC01)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblC01E)
        Me.Controls.Add(Me.lblSmsCE)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblSmsC)
        Me.Controls.Add(Me.TS)
        Me.Controls.Add(Me.chkV)
        Me.Controls.Add(Me.chkM)
        Me.Controls.Add(Me.btnCancelCharge)
        Me.Controls.Add(Me.lblDelKid)
        Me.Controls.Add(Me.btnDelAll)
        Me.Controls.Add(Me.btnDelConfAll)
        Me.Controls.Add(Me.btnRepChargs)
        Me.Controls.Add(Me.btnRepSms)
        Me.Controls.Add(Me.lblRet01)
        Me.Controls.Add(Me.btnRet01)
        Me.Controls.Add(Me.btnEXcharge2)
        Me.Controls.Add(Me.lblBalanceE)
        Me.Controls.Add(Me.lblSheft)
        Me.Controls.Add(Me.lblBalanceV)
        Me.Controls.Add(Me.lblBalanceM)
        Me.Controls.Add(Me.ErrorNums)
        Me.Controls.Add(Me.btnClearSms)
        Me.Controls.Add(Me.btnReadSMSs)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.chkReadME)
        Me.Controls.Add(Me.chkE)
        Me.Controls.Add(Me.lblInfoRet)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lblCSMony)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblCSNum)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ConfNums)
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
        Me.Controls.Add(Me.btnReadNums)
        Me.Controls.Add(Me.btnOKCharge)
        Me.Controls.Add(Me.txtControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmChargeS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "شاشة الشحن القطاعى"
        Me.TS.ResumeLayout(False)
        Me.TS.PerformLayout()
        CType(Me.ErrorNums, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConfNums, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Prev.ResumeLayout(False)
        Me.Prev.PerformLayout()
        Me.GbEts.ResumeLayout(False)
        Me.GbEts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
