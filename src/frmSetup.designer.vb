<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtUsbCode = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPassM = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnSaveUsb = New System.Windows.Forms.Button()
        Me.btnSaveM = New System.Windows.Forms.Button()
        Me.btnSaveV = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPassV = New System.Windows.Forms.TextBox()
        Me.btnSaveE = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassE = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RB1 = New System.Windows.Forms.RadioButton()
        Me.RB2 = New System.Windows.Forms.RadioButton()
        Me.btnSaveType = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMaxMony = New System.Windows.Forms.TextBox()
        Me.btnSaveMaxMony = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnNewPeriod = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnAutoDetect = New System.Windows.Forms.Button()
        Me.lblConnect = New System.Windows.Forms.Label()
        Me.txtMcom = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtVcom = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEcom = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RB50 = New System.Windows.Forms.RadioButton()
        Me.btnSaveCom = New System.Windows.Forms.Button()
        Me.RB51 = New System.Windows.Forms.RadioButton()
        Me.SP1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtUsbCode
        '
        Me.txtUsbCode.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtUsbCode.FormattingEnabled = True
        Me.txtUsbCode.Location = New System.Drawing.Point(30, 58)
        Me.txtUsbCode.Name = "txtUsbCode"
        Me.txtUsbCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUsbCode.Size = New System.Drawing.Size(361, 21)
        Me.txtUsbCode.Sorted = True
        Me.txtUsbCode.TabIndex = 260
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(228, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(115, 17)
        Me.Label17.TabIndex = 258
        Me.Label17.Text = "كلمة السر موبينيل"
        '
        'txtPassM
        '
        Me.txtPassM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtPassM.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassM.Location = New System.Drawing.Point(104, 10)
        Me.txtPassM.Name = "txtPassM"
        Me.txtPassM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassM.Size = New System.Drawing.Size(118, 27)
        Me.txtPassM.TabIndex = 257
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(194, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(200, 45)
        Me.Label16.TabIndex = 256
        Me.Label16.Text = "ادخل كود المودم المستلم من الشركة لالة الشحن"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnSaveUsb
        '
        Me.btnSaveUsb.Location = New System.Drawing.Point(30, 19)
        Me.btnSaveUsb.Name = "btnSaveUsb"
        Me.btnSaveUsb.Size = New System.Drawing.Size(56, 33)
        Me.btnSaveUsb.TabIndex = 255
        Me.btnSaveUsb.Text = "حفظ"
        Me.btnSaveUsb.UseVisualStyleBackColor = True
        '
        'btnSaveM
        '
        Me.btnSaveM.Location = New System.Drawing.Point(42, 8)
        Me.btnSaveM.Name = "btnSaveM"
        Me.btnSaveM.Size = New System.Drawing.Size(56, 33)
        Me.btnSaveM.TabIndex = 261
        Me.btnSaveM.Text = "حفظ"
        Me.btnSaveM.UseVisualStyleBackColor = True
        '
        'btnSaveV
        '
        Me.btnSaveV.Location = New System.Drawing.Point(42, 41)
        Me.btnSaveV.Name = "btnSaveV"
        Me.btnSaveV.Size = New System.Drawing.Size(56, 33)
        Me.btnSaveV.TabIndex = 264
        Me.btnSaveV.Text = "حفظ"
        Me.btnSaveV.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(228, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 17)
        Me.Label1.TabIndex = 263
        Me.Label1.Text = "كلمة السر فودافون"
        '
        'txtPassV
        '
        Me.txtPassV.BackColor = System.Drawing.Color.Red
        Me.txtPassV.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassV.Location = New System.Drawing.Point(104, 43)
        Me.txtPassV.Name = "txtPassV"
        Me.txtPassV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassV.Size = New System.Drawing.Size(118, 27)
        Me.txtPassV.TabIndex = 262
        '
        'btnSaveE
        '
        Me.btnSaveE.Location = New System.Drawing.Point(42, 75)
        Me.btnSaveE.Name = "btnSaveE"
        Me.btnSaveE.Size = New System.Drawing.Size(56, 33)
        Me.btnSaveE.TabIndex = 267
        Me.btnSaveE.Text = "حفظ"
        Me.btnSaveE.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(228, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 17)
        Me.Label2.TabIndex = 266
        Me.Label2.Text = "كلمة السر اتصالات"
        '
        'txtPassE
        '
        Me.txtPassE.BackColor = System.Drawing.Color.Lime
        Me.txtPassE.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassE.Location = New System.Drawing.Point(104, 77)
        Me.txtPassE.Name = "txtPassE"
        Me.txtPassE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassE.Size = New System.Drawing.Size(118, 27)
        Me.txtPassE.TabIndex = 265
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(27, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 17)
        Me.Label3.TabIndex = 268
        Me.Label3.Text = "نوع الشحن الافتراضى"
        '
        'RB1
        '
        Me.RB1.AutoSize = True
        Me.RB1.ForeColor = System.Drawing.Color.White
        Me.RB1.Location = New System.Drawing.Point(89, 39)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(68, 21)
        Me.RB1.TabIndex = 269
        Me.RB1.TabStop = True
        Me.RB1.Text = "قطاعى"
        Me.RB1.UseVisualStyleBackColor = True
        '
        'RB2
        '
        Me.RB2.AutoSize = True
        Me.RB2.ForeColor = System.Drawing.Color.White
        Me.RB2.Location = New System.Drawing.Point(26, 39)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(57, 21)
        Me.RB2.TabIndex = 270
        Me.RB2.TabStop = True
        Me.RB2.Text = "جملة"
        Me.RB2.UseVisualStyleBackColor = True
        '
        'btnSaveType
        '
        Me.btnSaveType.Location = New System.Drawing.Point(65, 70)
        Me.btnSaveType.Name = "btnSaveType"
        Me.btnSaveType.Size = New System.Drawing.Size(56, 33)
        Me.btnSaveType.TabIndex = 271
        Me.btnSaveType.Text = "حفظ"
        Me.btnSaveType.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(3, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 17)
        Me.Label4.TabIndex = 272
        Me.Label4.Text = "اقصى مبلغ شحن للقطاعى"
        '
        'txtMaxMony
        '
        Me.txtMaxMony.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtMaxMony.Location = New System.Drawing.Point(89, 45)
        Me.txtMaxMony.Name = "txtMaxMony"
        Me.txtMaxMony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxMony.Size = New System.Drawing.Size(77, 27)
        Me.txtMaxMony.TabIndex = 273
        Me.txtMaxMony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSaveMaxMony
        '
        Me.btnSaveMaxMony.Location = New System.Drawing.Point(27, 43)
        Me.btnSaveMaxMony.Name = "btnSaveMaxMony"
        Me.btnSaveMaxMony.Size = New System.Drawing.Size(56, 33)
        Me.btnSaveMaxMony.TabIndex = 274
        Me.btnSaveMaxMony.Text = "حفظ"
        Me.btnSaveMaxMony.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnSaveMaxMony)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtMaxMony)
        Me.Panel1.Location = New System.Drawing.Point(435, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(181, 91)
        Me.Panel1.TabIndex = 275
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Navy
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.RB1)
        Me.Panel2.Controls.Add(Me.btnSaveType)
        Me.Panel2.Controls.Add(Me.RB2)
        Me.Panel2.Location = New System.Drawing.Point(435, 111)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(181, 115)
        Me.Panel2.TabIndex = 276
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel3.Controls.Add(Me.txtUsbCode)
        Me.Panel3.Controls.Add(Me.btnSaveUsb)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Location = New System.Drawing.Point(9, 9)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(420, 94)
        Me.Panel3.TabIndex = 277
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel4.Controls.Add(Me.txtPassM)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.btnSaveM)
        Me.Panel4.Controls.Add(Me.txtPassV)
        Me.Panel4.Controls.Add(Me.btnSaveE)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.btnSaveV)
        Me.Panel4.Controls.Add(Me.txtPassE)
        Me.Panel4.Location = New System.Drawing.Point(9, 111)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(420, 115)
        Me.Panel4.TabIndex = 278
        '
        'btnNewPeriod
        '
        Me.btnNewPeriod.Location = New System.Drawing.Point(423, 81)
        Me.btnNewPeriod.Name = "btnNewPeriod"
        Me.btnNewPeriod.Size = New System.Drawing.Size(181, 33)
        Me.btnNewPeriod.TabIndex = 280
        Me.btnNewPeriod.Text = "حذف البيانات قبل تاريخ"
        Me.btnNewPeriod.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel5.Controls.Add(Me.btnAutoDetect)
        Me.Panel5.Controls.Add(Me.lblConnect)
        Me.Panel5.Controls.Add(Me.txtMcom)
        Me.Panel5.Controls.Add(Me.btnNewPeriod)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.txtVcom)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.txtEcom)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Controls.Add(Me.RB50)
        Me.Panel5.Controls.Add(Me.btnSaveCom)
        Me.Panel5.Controls.Add(Me.RB51)
        Me.Panel5.Location = New System.Drawing.Point(9, 232)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(607, 120)
        Me.Panel5.TabIndex = 281
        '
        'btnAutoDetect
        '
        Me.btnAutoDetect.Location = New System.Drawing.Point(453, 42)
        Me.btnAutoDetect.Name = "btnAutoDetect"
        Me.btnAutoDetect.Size = New System.Drawing.Size(119, 33)
        Me.btnAutoDetect.TabIndex = 282
        Me.btnAutoDetect.Text = "بحث الى"
        Me.btnAutoDetect.UseVisualStyleBackColor = True
        '
        'lblConnect
        '
        Me.lblConnect.AutoSize = True
        Me.lblConnect.ForeColor = System.Drawing.Color.White
        Me.lblConnect.Location = New System.Drawing.Point(393, 14)
        Me.lblConnect.Name = "lblConnect"
        Me.lblConnect.Size = New System.Drawing.Size(18, 17)
        Me.lblConnect.TabIndex = 281
        Me.lblConnect.Text = "#"
        '
        'txtMcom
        '
        Me.txtMcom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMcom.Enabled = False
        Me.txtMcom.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMcom.Location = New System.Drawing.Point(18, 8)
        Me.txtMcom.Name = "txtMcom"
        Me.txtMcom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMcom.Size = New System.Drawing.Size(54, 27)
        Me.txtMcom.TabIndex = 272
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(78, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 17)
        Me.Label6.TabIndex = 273
        Me.Label6.Text = "رقم منفذ 1"
        '
        'txtVcom
        '
        Me.txtVcom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtVcom.Enabled = False
        Me.txtVcom.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVcom.Location = New System.Drawing.Point(18, 41)
        Me.txtVcom.Name = "txtVcom"
        Me.txtVcom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVcom.Size = New System.Drawing.Size(54, 27)
        Me.txtVcom.TabIndex = 274
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(78, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 17)
        Me.Label7.TabIndex = 275
        Me.Label7.Text = "رقم منفذ 2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(78, 81)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 17)
        Me.Label8.TabIndex = 277
        Me.Label8.Text = "رقم منفذ 3"
        '
        'txtEcom
        '
        Me.txtEcom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEcom.Enabled = False
        Me.txtEcom.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEcom.Location = New System.Drawing.Point(18, 75)
        Me.txtEcom.Name = "txtEcom"
        Me.txtEcom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEcom.Size = New System.Drawing.Size(54, 27)
        Me.txtEcom.TabIndex = 276
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(211, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(133, 17)
        Me.Label5.TabIndex = 268
        Me.Label5.Text = "التعرف على الفلاشات"
        '
        'RB50
        '
        Me.RB50.AutoSize = True
        Me.RB50.ForeColor = System.Drawing.Color.White
        Me.RB50.Location = New System.Drawing.Point(285, 39)
        Me.RB50.Name = "RB50"
        Me.RB50.Size = New System.Drawing.Size(42, 21)
        Me.RB50.TabIndex = 269
        Me.RB50.TabStop = True
        Me.RB50.Text = "أليا"
        Me.RB50.UseVisualStyleBackColor = True
        '
        'btnSaveCom
        '
        Me.btnSaveCom.Location = New System.Drawing.Point(221, 73)
        Me.btnSaveCom.Name = "btnSaveCom"
        Me.btnSaveCom.Size = New System.Drawing.Size(119, 33)
        Me.btnSaveCom.TabIndex = 271
        Me.btnSaveCom.Text = "حفظ"
        Me.btnSaveCom.UseVisualStyleBackColor = True
        '
        'RB51
        '
        Me.RB51.AutoSize = True
        Me.RB51.ForeColor = System.Drawing.Color.White
        Me.RB51.Location = New System.Drawing.Point(211, 39)
        Me.RB51.Name = "RB51"
        Me.RB51.Size = New System.Drawing.Size(52, 21)
        Me.RB51.TabIndex = 270
        Me.RB51.TabStop = True
        Me.RB51.Text = "يدويا"
        Me.RB51.UseVisualStyleBackColor = True
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(628, 364)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "frmSetup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "الاعدادات"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtUsbCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPassM As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnSaveUsb As System.Windows.Forms.Button
    Friend WithEvents btnSaveM As System.Windows.Forms.Button
    Friend WithEvents btnSaveV As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassV As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveE As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassE As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RB1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSaveType As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMaxMony As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveMaxMony As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnNewPeriod As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtMcom As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtVcom As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEcom As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RB50 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSaveCom As System.Windows.Forms.Button
    Friend WithEvents RB51 As System.Windows.Forms.RadioButton
    Friend WithEvents SP1 As System.IO.Ports.SerialPort
    Friend WithEvents btnAutoDetect As System.Windows.Forms.Button
    Friend WithEvents lblConnect As System.Windows.Forms.Label
End Class
