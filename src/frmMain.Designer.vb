<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnMain01 = New System.Windows.Forms.Button()
        Me.btnMain02 = New System.Windows.Forms.Button()
        Me.btnMain03 = New System.Windows.Forms.Button()
        Me.btnMain04 = New System.Windows.Forms.Button()
        Me.btnMain10 = New System.Windows.Forms.Button()
        Me.btnMain05 = New System.Windows.Forms.Button()
        Me.btnMain06 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnAnlyser2 = New System.Windows.Forms.Button()
        Me.btnAnlyser3 = New System.Windows.Forms.Button()
        Me.btnAnlyser4 = New System.Windows.Forms.Button()
        Me.btnTornetra = New System.Windows.Forms.Button()
        Me.btnUsers = New System.Windows.Forms.Button()
        Me.btnTodayMM = New System.Windows.Forms.Button()
        Me.btnMonyRools = New System.Windows.Forms.Button()
        Me.btnChargeSmall = New System.Windows.Forms.Button()
        Me.btnImpSms = New System.Windows.Forms.Button()
        Me.lblSheft = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.btnChargeLarge = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnMain01
        '
        Me.btnMain01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnMain01.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMain01.Location = New System.Drawing.Point(33, 104)
        Me.btnMain01.Name = "btnMain01"
        Me.btnMain01.Size = New System.Drawing.Size(376, 39)
        Me.btnMain01.TabIndex = 0
        Me.btnMain01.Text = "شاشة الشحن المتنوع"
        Me.btnMain01.UseVisualStyleBackColor = False
        '
        'btnMain02
        '
        Me.btnMain02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnMain02.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMain02.Location = New System.Drawing.Point(415, 149)
        Me.btnMain02.Name = "btnMain02"
        Me.btnMain02.Size = New System.Drawing.Size(186, 39)
        Me.btnMain02.TabIndex = 1
        Me.btnMain02.Text = "إدخال رقم قطاعى"
        Me.btnMain02.UseVisualStyleBackColor = False
        '
        'btnMain03
        '
        Me.btnMain03.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnMain03.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMain03.Location = New System.Drawing.Point(225, 194)
        Me.btnMain03.Name = "btnMain03"
        Me.btnMain03.Size = New System.Drawing.Size(184, 39)
        Me.btnMain03.TabIndex = 2
        Me.btnMain03.Text = "رسائل مبيعات"
        Me.btnMain03.UseVisualStyleBackColor = False
        '
        'btnMain04
        '
        Me.btnMain04.BackColor = System.Drawing.Color.Silver
        Me.btnMain04.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMain04.Location = New System.Drawing.Point(223, 282)
        Me.btnMain04.Name = "btnMain04"
        Me.btnMain04.Size = New System.Drawing.Size(186, 39)
        Me.btnMain04.TabIndex = 3
        Me.btnMain04.Text = "قيم الشحن المسموحة"
        Me.btnMain04.UseVisualStyleBackColor = False
        '
        'btnMain10
        '
        Me.btnMain10.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnMain10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMain10.ForeColor = System.Drawing.Color.White
        Me.btnMain10.Location = New System.Drawing.Point(98, 329)
        Me.btnMain10.Name = "btnMain10"
        Me.btnMain10.Size = New System.Drawing.Size(503, 43)
        Me.btnMain10.TabIndex = 4
        Me.btnMain10.Text = "خـــــــــــــروج"
        Me.btnMain10.UseVisualStyleBackColor = False
        '
        'btnMain05
        '
        Me.btnMain05.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnMain05.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMain05.Location = New System.Drawing.Point(225, 149)
        Me.btnMain05.Name = "btnMain05"
        Me.btnMain05.Size = New System.Drawing.Size(184, 39)
        Me.btnMain05.TabIndex = 5
        Me.btnMain05.Text = "مختصر الشيفت اليوم"
        Me.btnMain05.UseVisualStyleBackColor = False
        '
        'btnMain06
        '
        Me.btnMain06.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMain06.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMain06.Location = New System.Drawing.Point(33, 238)
        Me.btnMain06.Name = "btnMain06"
        Me.btnMain06.Size = New System.Drawing.Size(184, 39)
        Me.btnMain06.TabIndex = 6
        Me.btnMain06.Text = "اعدادات"
        Me.btnMain06.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(415, 104)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(186, 39)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "إدخال رقم جملة"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnAnlyser2
        '
        Me.btnAnlyser2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnAnlyser2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnlyser2.Location = New System.Drawing.Point(415, 194)
        Me.btnAnlyser2.Name = "btnAnlyser2"
        Me.btnAnlyser2.Size = New System.Drawing.Size(186, 39)
        Me.btnAnlyser2.TabIndex = 8
        Me.btnAnlyser2.Text = "عمليات ناجحة"
        Me.btnAnlyser2.UseVisualStyleBackColor = False
        '
        'btnAnlyser3
        '
        Me.btnAnlyser3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnAnlyser3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnlyser3.Location = New System.Drawing.Point(415, 238)
        Me.btnAnlyser3.Name = "btnAnlyser3"
        Me.btnAnlyser3.Size = New System.Drawing.Size(186, 39)
        Me.btnAnlyser3.TabIndex = 9
        Me.btnAnlyser3.Text = "عمليات فاشلة"
        Me.btnAnlyser3.UseVisualStyleBackColor = False
        '
        'btnAnlyser4
        '
        Me.btnAnlyser4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnAnlyser4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnlyser4.Location = New System.Drawing.Point(415, 282)
        Me.btnAnlyser4.Name = "btnAnlyser4"
        Me.btnAnlyser4.Size = New System.Drawing.Size(186, 39)
        Me.btnAnlyser4.TabIndex = 10
        Me.btnAnlyser4.Text = "عمليات محذوفة"
        Me.btnAnlyser4.UseVisualStyleBackColor = False
        '
        'btnTornetra
        '
        Me.btnTornetra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTornetra.Location = New System.Drawing.Point(6, 340)
        Me.btnTornetra.Name = "btnTornetra"
        Me.btnTornetra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTornetra.Size = New System.Drawing.Size(72, 24)
        Me.btnTornetra.TabIndex = 266
        Me.btnTornetra.Text = "CYVELIA"
        Me.btnTornetra.UseVisualStyleBackColor = True
        '
        'btnUsers
        '
        Me.btnUsers.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnUsers.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUsers.Location = New System.Drawing.Point(33, 194)
        Me.btnUsers.Name = "btnUsers"
        Me.btnUsers.Size = New System.Drawing.Size(184, 39)
        Me.btnUsers.TabIndex = 267
        Me.btnUsers.Text = "المستخدمين"
        Me.btnUsers.UseVisualStyleBackColor = False
        '
        'btnTodayMM
        '
        Me.btnTodayMM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnTodayMM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTodayMM.Location = New System.Drawing.Point(33, 149)
        Me.btnTodayMM.Name = "btnTodayMM"
        Me.btnTodayMM.Size = New System.Drawing.Size(184, 39)
        Me.btnTodayMM.TabIndex = 268
        Me.btnTodayMM.Text = "إقفال شيفت"
        Me.btnTodayMM.UseVisualStyleBackColor = False
        '
        'btnMonyRools
        '
        Me.btnMonyRools.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMonyRools.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMonyRools.Location = New System.Drawing.Point(33, 282)
        Me.btnMonyRools.Name = "btnMonyRools"
        Me.btnMonyRools.Size = New System.Drawing.Size(184, 39)
        Me.btnMonyRools.TabIndex = 269
        Me.btnMonyRools.Text = "قواعد المحاسبة"
        Me.btnMonyRools.UseVisualStyleBackColor = False
        '
        'btnChargeSmall
        '
        Me.btnChargeSmall.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnChargeSmall.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChargeSmall.Location = New System.Drawing.Point(33, 59)
        Me.btnChargeSmall.Name = "btnChargeSmall"
        Me.btnChargeSmall.Size = New System.Drawing.Size(285, 39)
        Me.btnChargeSmall.TabIndex = 271
        Me.btnChargeSmall.Text = "شاشة الشحن القطاعى"
        Me.btnChargeSmall.UseVisualStyleBackColor = False
        '
        'btnImpSms
        '
        Me.btnImpSms.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnImpSms.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImpSms.Location = New System.Drawing.Point(225, 238)
        Me.btnImpSms.Name = "btnImpSms"
        Me.btnImpSms.Size = New System.Drawing.Size(184, 39)
        Me.btnImpSms.TabIndex = 272
        Me.btnImpSms.Text = "رسائل مشتريات"
        Me.btnImpSms.UseVisualStyleBackColor = False
        '
        'lblSheft
        '
        Me.lblSheft.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheft.ForeColor = System.Drawing.Color.White
        Me.lblSheft.Location = New System.Drawing.Point(341, 17)
        Me.lblSheft.Name = "lblSheft"
        Me.lblSheft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheft.Size = New System.Drawing.Size(139, 27)
        Me.lblSheft.TabIndex = 274
        Me.lblSheft.Text = "0"
        Me.lblSheft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(486, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(100, 19)
        Me.Label13.TabIndex = 273
        Me.Label13.Text = "رقم الشيفت"
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.ForeColor = System.Drawing.Color.White
        Me.lblUser.Location = New System.Drawing.Point(38, 17)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUser.Size = New System.Drawing.Size(22, 19)
        Me.lblUser.TabIndex = 275
        Me.lblUser.Text = "#"
        '
        'btnChargeLarge
        '
        Me.btnChargeLarge.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnChargeLarge.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChargeLarge.Location = New System.Drawing.Point(321, 59)
        Me.btnChargeLarge.Name = "btnChargeLarge"
        Me.btnChargeLarge.Size = New System.Drawing.Size(280, 39)
        Me.btnChargeLarge.TabIndex = 276
        Me.btnChargeLarge.Text = "شاشة الشحن الجملة"
        Me.btnChargeLarge.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(630, 377)
        Me.Controls.Add(Me.btnChargeLarge)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblSheft)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnImpSms)
        Me.Controls.Add(Me.btnChargeSmall)
        Me.Controls.Add(Me.btnMonyRools)
        Me.Controls.Add(Me.btnTodayMM)
        Me.Controls.Add(Me.btnUsers)
        Me.Controls.Add(Me.btnTornetra)
        Me.Controls.Add(Me.btnAnlyser4)
        Me.Controls.Add(Me.btnAnlyser3)
        Me.Controls.Add(Me.btnAnlyser2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnMain06)
        Me.Controls.Add(Me.btnMain05)
        Me.Controls.Add(Me.btnMain10)
        Me.Controls.Add(Me.btnMain04)
        Me.Controls.Add(Me.btnMain03)
        Me.Controls.Add(Me.btnMain02)
        Me.Controls.Add(Me.btnMain01)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "برنامج النجم للشحن"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMain01 As System.Windows.Forms.Button
    Friend WithEvents btnMain02 As System.Windows.Forms.Button
    Friend WithEvents btnMain03 As System.Windows.Forms.Button
    Friend WithEvents btnMain04 As System.Windows.Forms.Button
    Friend WithEvents btnMain10 As System.Windows.Forms.Button
    Friend WithEvents btnMain05 As System.Windows.Forms.Button
    Friend WithEvents btnMain06 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnAnlyser2 As System.Windows.Forms.Button
    Friend WithEvents btnAnlyser3 As System.Windows.Forms.Button
    Friend WithEvents btnAnlyser4 As System.Windows.Forms.Button
    Friend WithEvents btnTornetra As System.Windows.Forms.Button
    Friend WithEvents btnUsers As System.Windows.Forms.Button
    Friend WithEvents btnTodayMM As System.Windows.Forms.Button
    Friend WithEvents btnMonyRools As System.Windows.Forms.Button
    Friend WithEvents btnChargeSmall As System.Windows.Forms.Button
    Friend WithEvents btnImpSms As System.Windows.Forms.Button
    Friend WithEvents lblSheft As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents btnChargeLarge As System.Windows.Forms.Button

End Class
