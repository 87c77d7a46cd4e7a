<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddchargeInTotal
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
        Me.Prev = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtPrevMony = New System.Windows.Forms.TextBox()
        Me.btnOKPrev = New System.Windows.Forms.Button()
        Me.txtNumPrev = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.RBE = New System.Windows.Forms.RadioButton()
        Me.RBV = New System.Windows.Forms.RadioButton()
        Me.RBM = New System.Windows.Forms.RadioButton()
        Me.txtEname = New System.Windows.Forms.ComboBox()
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
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnNO = New System.Windows.Forms.Button()
        Me.Prev.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Prev.TabIndex = 464
        Me.Prev.Visible = False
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
        Me.TextBox1.Text = "جملة"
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
        Me.btnOKPrev.Location = New System.Drawing.Point(467, 24)
        Me.btnOKPrev.Name = "btnOKPrev"
        Me.btnOKPrev.Size = New System.Drawing.Size(154, 83)
        Me.btnOKPrev.TabIndex = 415
        Me.btnOKPrev.Text = "موافق"
        Me.btnOKPrev.UseVisualStyleBackColor = True
        '
        'txtNumPrev
        '
        Me.txtNumPrev.Font = New System.Drawing.Font("Traditional Arabic", 110.0!, System.Drawing.FontStyle.Bold)
        Me.txtNumPrev.Location = New System.Drawing.Point(7, 113)
        Me.txtNumPrev.Name = "txtNumPrev"
        Me.txtNumPrev.ReadOnly = True
        Me.txtNumPrev.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNumPrev.Size = New System.Drawing.Size(893, 232)
        Me.txtNumPrev.TabIndex = 414
        Me.txtNumPrev.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(78, 99)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(64, 33)
        Me.btnSearch.TabIndex = 463
        Me.btnSearch.Text = "بحث"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'RBE
        '
        Me.RBE.AutoSize = True
        Me.RBE.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBE.ForeColor = System.Drawing.Color.Lime
        Me.RBE.Location = New System.Drawing.Point(749, 218)
        Me.RBE.Name = "RBE"
        Me.RBE.Size = New System.Drawing.Size(138, 39)
        Me.RBE.TabIndex = 462
        Me.RBE.TabStop = True
        Me.RBE.Text = "اتصالات"
        Me.RBE.UseVisualStyleBackColor = True
        '
        'RBV
        '
        Me.RBV.AutoSize = True
        Me.RBV.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBV.ForeColor = System.Drawing.Color.Red
        Me.RBV.Location = New System.Drawing.Point(742, 173)
        Me.RBV.Name = "RBV"
        Me.RBV.Size = New System.Drawing.Size(145, 39)
        Me.RBV.TabIndex = 461
        Me.RBV.TabStop = True
        Me.RBV.Text = "فودافون"
        Me.RBV.UseVisualStyleBackColor = True
        '
        'RBM
        '
        Me.RBM.AutoSize = True
        Me.RBM.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBM.Location = New System.Drawing.Point(754, 128)
        Me.RBM.Name = "RBM"
        Me.RBM.Size = New System.Drawing.Size(133, 39)
        Me.RBM.TabIndex = 460
        Me.RBM.TabStop = True
        Me.RBM.Text = "موبينيل"
        Me.RBM.UseVisualStyleBackColor = True
        '
        'txtEname
        '
        Me.txtEname.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEname.FormattingEnabled = True
        Me.txtEname.Location = New System.Drawing.Point(27, 58)
        Me.txtEname.Name = "txtEname"
        Me.txtEname.Size = New System.Drawing.Size(349, 33)
        Me.txtEname.TabIndex = 442
        '
        'btnAddNumber
        '
        Me.btnAddNumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddNumber.Location = New System.Drawing.Point(576, 201)
        Me.btnAddNumber.Name = "btnAddNumber"
        Me.btnAddNumber.Size = New System.Drawing.Size(72, 42)
        Me.btnAddNumber.TabIndex = 453
        Me.btnAddNumber.Text = "اضافة"
        Me.btnAddNumber.UseVisualStyleBackColor = True
        '
        'lstTelNums
        '
        Me.lstTelNums.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTelNums.FormattingEnabled = True
        Me.lstTelNums.ItemHeight = 25
        Me.lstTelNums.Location = New System.Drawing.Point(148, 143)
        Me.lstTelNums.Name = "lstTelNums"
        Me.lstTelNums.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstTelNums.Size = New System.Drawing.Size(228, 129)
        Me.lstTelNums.Sorted = True
        Me.lstTelNums.TabIndex = 452
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDel.Location = New System.Drawing.Point(27, 17)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(64, 33)
        Me.btnDel.TabIndex = 451
        Me.btnDel.Text = "حذف"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.Green
        Me.btnSave.Location = New System.Drawing.Point(134, 18)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(64, 33)
        Me.btnSave.TabIndex = 450
        Me.btnSave.Text = "حفظ"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(204, 19)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(64, 33)
        Me.btnNew.TabIndex = 449
        Me.btnNew.Text = "جديد"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'txtTelNum
        '
        Me.txtTelNum.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelNum.Location = New System.Drawing.Point(148, 97)
        Me.txtTelNum.Name = "txtTelNum"
        Me.txtTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTelNum.Size = New System.Drawing.Size(228, 40)
        Me.txtTelNum.TabIndex = 443
        Me.txtTelNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(382, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(47, 19)
        Me.Label5.TabIndex = 448
        Me.Label5.Text = "الرقم"
        '
        'txtEcode
        '
        Me.txtEcode.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEcode.Location = New System.Drawing.Point(281, 19)
        Me.txtEcode.Name = "txtEcode"
        Me.txtEcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEcode.Size = New System.Drawing.Size(95, 33)
        Me.txtEcode.TabIndex = 441
        Me.txtEcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(382, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(83, 17)
        Me.Label2.TabIndex = 447
        Me.Label2.Text = "اسم العميل"
        '
        'txtNumber
        '
        Me.txtNumber.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumber.Location = New System.Drawing.Point(647, 58)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumber.Size = New System.Drawing.Size(199, 40)
        Me.txtNumber.TabIndex = 439
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(382, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(78, 17)
        Me.Label10.TabIndex = 446
        Me.Label10.Text = "كود العميل"
        '
        'lblClientName
        '
        Me.lblClientName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientName.ForeColor = System.Drawing.Color.White
        Me.lblClientName.Location = New System.Drawing.Point(613, 24)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblClientName.Size = New System.Drawing.Size(251, 25)
        Me.lblClientName.TabIndex = 445
        Me.lblClientName.Text = "#"
        Me.lblClientName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmony
        '
        Me.txtEmony.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEmony.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmony.Location = New System.Drawing.Point(549, 155)
        Me.txtEmony.Name = "txtEmony"
        Me.txtEmony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmony.Size = New System.Drawing.Size(127, 40)
        Me.txtEmony.TabIndex = 440
        Me.txtEmony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(510, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(195, 19)
        Me.Label1.TabIndex = 444
        Me.Label1.Text = "مطلوب تحويل جملة مبلغ"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.White
        Me.lblInfo.Location = New System.Drawing.Point(19, 311)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo.Size = New System.Drawing.Size(894, 25)
        Me.lblInfo.TabIndex = 465
        Me.lblInfo.Text = "#"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNO
        '
        Me.btnNO.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNO.Location = New System.Drawing.Point(307, 24)
        Me.btnNO.Name = "btnNO"
        Me.btnNO.Size = New System.Drawing.Size(154, 83)
        Me.btnNO.TabIndex = 419
        Me.btnNO.Text = "الغاء"
        Me.btnNO.UseVisualStyleBackColor = True
        '
        'frmAddchargeInTotal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(915, 381)
        Me.Controls.Add(Me.Prev)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.RBE)
        Me.Controls.Add(Me.RBV)
        Me.Controls.Add(Me.RBM)
        Me.Controls.Add(Me.txtEname)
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
        Me.Name = "frmAddchargeInTotal"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "الشحن الجملة"
        Me.Prev.ResumeLayout(False)
        Me.Prev.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Prev As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrevMony As System.Windows.Forms.TextBox
    Friend WithEvents btnOKPrev As System.Windows.Forms.Button
    Friend WithEvents txtNumPrev As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents RBE As System.Windows.Forms.RadioButton
    Friend WithEvents RBV As System.Windows.Forms.RadioButton
    Friend WithEvents RBM As System.Windows.Forms.RadioButton
    Friend WithEvents txtEname As System.Windows.Forms.ComboBox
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
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnNO As System.Windows.Forms.Button
End Class
