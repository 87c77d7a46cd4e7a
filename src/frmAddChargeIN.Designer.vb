<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddChargeIN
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
        Me.btnEmon15 = New System.Windows.Forms.Button()
        Me.txtEname = New System.Windows.Forms.ComboBox()
        Me.btnEmon4 = New System.Windows.Forms.Button()
        Me.btnEmon2 = New System.Windows.Forms.Button()
        Me.btnEmon10 = New System.Windows.Forms.Button()
        Me.btnEmon5 = New System.Windows.Forms.Button()
        Me.btnEmon3 = New System.Windows.Forms.Button()
        Me.btnAddNumber = New System.Windows.Forms.Button()
        Me.lstTelNums = New System.Windows.Forms.ListBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.txtTelNum = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtEcode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblClientName = New System.Windows.Forms.Label()
        Me.txtEmony = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RBM = New System.Windows.Forms.RadioButton()
        Me.RBV = New System.Windows.Forms.RadioButton()
        Me.RBE = New System.Windows.Forms.RadioButton()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Prev = New System.Windows.Forms.Panel()
        Me.btnNO = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtPrevMony = New System.Windows.Forms.TextBox()
        Me.btnOKPrev = New System.Windows.Forms.Button()
        Me.txtNumPrev = New System.Windows.Forms.TextBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Prev.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEmon15
        '
        Me.btnEmon15.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon15.Location = New System.Drawing.Point(500, 77)
        Me.btnEmon15.Name = "btnEmon15"
        Me.btnEmon15.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon15.TabIndex = 432
        Me.btnEmon15.Text = "15"
        Me.btnEmon15.UseVisualStyleBackColor = True
        '
        'txtEname
        '
        Me.txtEname.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEname.FormattingEnabled = True
        Me.txtEname.Location = New System.Drawing.Point(20, 54)
        Me.txtEname.Name = "txtEname"
        Me.txtEname.Size = New System.Drawing.Size(349, 33)
        Me.txtEname.TabIndex = 3
        '
        'btnEmon4
        '
        Me.btnEmon4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon4.Location = New System.Drawing.Point(500, 51)
        Me.btnEmon4.Name = "btnEmon4"
        Me.btnEmon4.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon4.TabIndex = 430
        Me.btnEmon4.Text = "4"
        Me.btnEmon4.UseVisualStyleBackColor = True
        '
        'btnEmon2
        '
        Me.btnEmon2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon2.Location = New System.Drawing.Point(574, 51)
        Me.btnEmon2.Name = "btnEmon2"
        Me.btnEmon2.Size = New System.Drawing.Size(36, 27)
        Me.btnEmon2.TabIndex = 429
        Me.btnEmon2.Text = "2"
        Me.btnEmon2.UseVisualStyleBackColor = True
        '
        'btnEmon10
        '
        Me.btnEmon10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon10.Location = New System.Drawing.Point(537, 77)
        Me.btnEmon10.Name = "btnEmon10"
        Me.btnEmon10.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon10.TabIndex = 428
        Me.btnEmon10.Text = "10"
        Me.btnEmon10.UseVisualStyleBackColor = True
        '
        'btnEmon5
        '
        Me.btnEmon5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon5.Location = New System.Drawing.Point(574, 77)
        Me.btnEmon5.Name = "btnEmon5"
        Me.btnEmon5.Size = New System.Drawing.Size(36, 27)
        Me.btnEmon5.TabIndex = 427
        Me.btnEmon5.Text = "5"
        Me.btnEmon5.UseVisualStyleBackColor = True
        '
        'btnEmon3
        '
        Me.btnEmon3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmon3.Location = New System.Drawing.Point(537, 51)
        Me.btnEmon3.Name = "btnEmon3"
        Me.btnEmon3.Size = New System.Drawing.Size(38, 27)
        Me.btnEmon3.TabIndex = 426
        Me.btnEmon3.Text = "3"
        Me.btnEmon3.UseVisualStyleBackColor = True
        '
        'btnAddNumber
        '
        Me.btnAddNumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddNumber.Location = New System.Drawing.Point(617, 97)
        Me.btnAddNumber.Name = "btnAddNumber"
        Me.btnAddNumber.Size = New System.Drawing.Size(72, 42)
        Me.btnAddNumber.TabIndex = 425
        Me.btnAddNumber.Text = "اضافة"
        Me.btnAddNumber.UseVisualStyleBackColor = True
        '
        'lstTelNums
        '
        Me.lstTelNums.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTelNums.FormattingEnabled = True
        Me.lstTelNums.ItemHeight = 25
        Me.lstTelNums.Location = New System.Drawing.Point(141, 139)
        Me.lstTelNums.Name = "lstTelNums"
        Me.lstTelNums.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstTelNums.Size = New System.Drawing.Size(228, 129)
        Me.lstTelNums.Sorted = True
        Me.lstTelNums.TabIndex = 424
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDel.Location = New System.Drawing.Point(20, 13)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(64, 33)
        Me.btnDel.TabIndex = 423
        Me.btnDel.Text = "حذف"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.Green
        Me.btnSave.Location = New System.Drawing.Point(127, 14)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(64, 33)
        Me.btnSave.TabIndex = 422
        Me.btnSave.Text = "حفظ"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(197, 15)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(64, 33)
        Me.btnNew.TabIndex = 421
        Me.btnNew.Text = "جديد"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'txtTelNum
        '
        Me.txtTelNum.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelNum.Location = New System.Drawing.Point(141, 93)
        Me.txtTelNum.Name = "txtTelNum"
        Me.txtTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTelNum.Size = New System.Drawing.Size(228, 40)
        Me.txtTelNum.TabIndex = 4
        Me.txtTelNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(375, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(47, 19)
        Me.Label5.TabIndex = 419
        Me.Label5.Text = "الرقم"
        '
        'txtEcode
        '
        Me.txtEcode.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEcode.Location = New System.Drawing.Point(274, 15)
        Me.txtEcode.Name = "txtEcode"
        Me.txtEcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEcode.Size = New System.Drawing.Size(95, 33)
        Me.txtEcode.TabIndex = 2
        Me.txtEcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(375, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(83, 17)
        Me.Label2.TabIndex = 417
        Me.Label2.Text = "اسم العميل"
        '
        'txtNumber
        '
        Me.txtNumber.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumber.Location = New System.Drawing.Point(695, 54)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumber.Size = New System.Drawing.Size(199, 40)
        Me.txtNumber.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(375, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(78, 17)
        Me.Label10.TabIndex = 415
        Me.Label10.Text = "كود العميل"
        '
        'lblClientName
        '
        Me.lblClientName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientName.ForeColor = System.Drawing.Color.White
        Me.lblClientName.Location = New System.Drawing.Point(701, 14)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblClientName.Size = New System.Drawing.Size(198, 25)
        Me.lblClientName.TabIndex = 414
        Me.lblClientName.Text = "#"
        Me.lblClientName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmony
        '
        Me.txtEmony.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEmony.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmony.Location = New System.Drawing.Point(617, 54)
        Me.txtEmony.Name = "txtEmony"
        Me.txtEmony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmony.Size = New System.Drawing.Size(72, 40)
        Me.txtEmony.TabIndex = 1
        Me.txtEmony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(551, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(150, 19)
        Me.Label1.TabIndex = 412
        Me.Label1.Text = "مطلوب شحن مبلغ"
        '
        'RBM
        '
        Me.RBM.AutoSize = True
        Me.RBM.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBM.Location = New System.Drawing.Point(747, 124)
        Me.RBM.Name = "RBM"
        Me.RBM.Size = New System.Drawing.Size(133, 39)
        Me.RBM.TabIndex = 433
        Me.RBM.TabStop = True
        Me.RBM.Text = "موبينيل"
        Me.RBM.UseVisualStyleBackColor = True
        '
        'RBV
        '
        Me.RBV.AutoSize = True
        Me.RBV.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBV.ForeColor = System.Drawing.Color.Red
        Me.RBV.Location = New System.Drawing.Point(735, 169)
        Me.RBV.Name = "RBV"
        Me.RBV.Size = New System.Drawing.Size(145, 39)
        Me.RBV.TabIndex = 434
        Me.RBV.TabStop = True
        Me.RBV.Text = "فودافون"
        Me.RBV.UseVisualStyleBackColor = True
        '
        'RBE
        '
        Me.RBE.AutoSize = True
        Me.RBE.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBE.ForeColor = System.Drawing.Color.Lime
        Me.RBE.Location = New System.Drawing.Point(742, 214)
        Me.RBE.Name = "RBE"
        Me.RBE.Size = New System.Drawing.Size(138, 39)
        Me.RBE.TabIndex = 435
        Me.RBE.TabStop = True
        Me.RBE.Text = "اتصالات"
        Me.RBE.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(71, 95)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(64, 33)
        Me.btnSearch.TabIndex = 436
        Me.btnSearch.Text = "بحث"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Prev
        '
        Me.Prev.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Prev.Controls.Add(Me.btnNO)
        Me.Prev.Controls.Add(Me.TextBox1)
        Me.Prev.Controls.Add(Me.txtPrevMony)
        Me.Prev.Controls.Add(Me.btnOKPrev)
        Me.Prev.Controls.Add(Me.txtNumPrev)
        Me.Prev.Location = New System.Drawing.Point(-1, 0)
        Me.Prev.Name = "Prev"
        Me.Prev.Size = New System.Drawing.Size(920, 384)
        Me.Prev.TabIndex = 437
        Me.Prev.Visible = False
        '
        'btnNO
        '
        Me.btnNO.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNO.Location = New System.Drawing.Point(282, 20)
        Me.btnNO.Name = "btnNO"
        Me.btnNO.Size = New System.Drawing.Size(168, 83)
        Me.btnNO.TabIndex = 418
        Me.btnNO.Text = "الغاء"
        Me.btnNO.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.TextBox1.Font = New System.Drawing.Font("Traditional Arabic", 40.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox1.Location = New System.Drawing.Point(700, 19)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox1.Size = New System.Drawing.Size(195, 89)
        Me.TextBox1.TabIndex = 417
        Me.TextBox1.Text = "قطاعى"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrevMony
        '
        Me.txtPrevMony.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtPrevMony.Font = New System.Drawing.Font("Traditional Arabic", 40.0!, System.Drawing.FontStyle.Bold)
        Me.txtPrevMony.Location = New System.Drawing.Point(9, 18)
        Me.txtPrevMony.Name = "txtPrevMony"
        Me.txtPrevMony.ReadOnly = True
        Me.txtPrevMony.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtPrevMony.Size = New System.Drawing.Size(195, 89)
        Me.txtPrevMony.TabIndex = 416
        Me.txtPrevMony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnOKPrev
        '
        Me.btnOKPrev.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOKPrev.Location = New System.Drawing.Point(456, 20)
        Me.btnOKPrev.Name = "btnOKPrev"
        Me.btnOKPrev.Size = New System.Drawing.Size(168, 83)
        Me.btnOKPrev.TabIndex = 415
        Me.btnOKPrev.Text = "موافق"
        Me.btnOKPrev.UseVisualStyleBackColor = True
        '
        'txtNumPrev
        '
        Me.txtNumPrev.Font = New System.Drawing.Font("Traditional Arabic", 110.0!, System.Drawing.FontStyle.Bold)
        Me.txtNumPrev.Location = New System.Drawing.Point(9, 118)
        Me.txtNumPrev.Name = "txtNumPrev"
        Me.txtNumPrev.ReadOnly = True
        Me.txtNumPrev.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNumPrev.Size = New System.Drawing.Size(893, 232)
        Me.txtNumPrev.TabIndex = 414
        Me.txtNumPrev.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.White
        Me.lblInfo.Location = New System.Drawing.Point(12, 307)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo.Size = New System.Drawing.Size(894, 25)
        Me.lblInfo.TabIndex = 438
        Me.lblInfo.Text = "#"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAddChargeIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(918, 374)
        Me.Controls.Add(Me.Prev)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.RBE)
        Me.Controls.Add(Me.RBV)
        Me.Controls.Add(Me.RBM)
        Me.Controls.Add(Me.btnEmon15)
        Me.Controls.Add(Me.txtEname)
        Me.Controls.Add(Me.btnEmon4)
        Me.Controls.Add(Me.btnEmon2)
        Me.Controls.Add(Me.btnEmon10)
        Me.Controls.Add(Me.btnEmon5)
        Me.Controls.Add(Me.btnEmon3)
        Me.Controls.Add(Me.btnAddNumber)
        Me.Controls.Add(Me.lstTelNums)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.txtTelNum)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtEcode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblClientName)
        Me.Controls.Add(Me.txtEmony)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmAddChargeIN"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "الشحن القطاعى"
        Me.Prev.ResumeLayout(False)
        Me.Prev.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEmon15 As System.Windows.Forms.Button
    Friend WithEvents txtEname As System.Windows.Forms.ComboBox
    Friend WithEvents btnEmon4 As System.Windows.Forms.Button
    Friend WithEvents btnEmon2 As System.Windows.Forms.Button
    Friend WithEvents btnEmon10 As System.Windows.Forms.Button
    Friend WithEvents btnEmon5 As System.Windows.Forms.Button
    Friend WithEvents btnEmon3 As System.Windows.Forms.Button
    Friend WithEvents btnAddNumber As System.Windows.Forms.Button
    Friend WithEvents lstTelNums As System.Windows.Forms.ListBox
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents txtTelNum As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtEcode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblClientName As System.Windows.Forms.Label
    Friend WithEvents txtEmony As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RBM As System.Windows.Forms.RadioButton
    Friend WithEvents RBV As System.Windows.Forms.RadioButton
    Friend WithEvents RBE As System.Windows.Forms.RadioButton
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Prev As System.Windows.Forms.Panel
    Friend WithEvents txtPrevMony As System.Windows.Forms.TextBox
    Friend WithEvents btnOKPrev As System.Windows.Forms.Button
    Friend WithEvents txtNumPrev As System.Windows.Forms.TextBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnNO As System.Windows.Forms.Button
End Class
