<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyser2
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.RBEW = New System.Windows.Forms.RadioButton
        Me.RBVW = New System.Windows.Forms.RadioButton
        Me.RBMW = New System.Windows.Forms.RadioButton
        Me.RBAll = New System.Windows.Forms.RadioButton
        Me.RBE = New System.Windows.Forms.RadioButton
        Me.RBV = New System.Windows.Forms.RadioButton
        Me.RBM = New System.Windows.Forms.RadioButton
        Me.lblC01 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dataViewGrid2 = New System.Windows.Forms.DataGridView
        Me.btnTelNum = New System.Windows.Forms.Button
        Me.txtTelNum = New System.Windows.Forms.TextBox
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.btnEdate = New System.Windows.Forms.Button
        Me.BDate = New System.Windows.Forms.DateTimePicker
        Me.lblMony = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnExp1 = New System.Windows.Forms.Button
        Me.btnSheeft = New System.Windows.Forms.Button
        Me.txtSheeft = New System.Windows.Forms.TextBox
        Me.cmbEuser = New System.Windows.Forms.ComboBox
        CType(Me.dataViewGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RBEW
        '
        Me.RBEW.AutoSize = True
        Me.RBEW.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBEW.ForeColor = System.Drawing.Color.Lime
        Me.RBEW.Location = New System.Drawing.Point(23, 96)
        Me.RBEW.Name = "RBEW"
        Me.RBEW.Size = New System.Drawing.Size(124, 22)
        Me.RBEW.TabIndex = 460
        Me.RBEW.Text = "جملة  اتصالات"
        Me.RBEW.UseVisualStyleBackColor = True
        '
        'RBVW
        '
        Me.RBVW.AutoSize = True
        Me.RBVW.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBVW.ForeColor = System.Drawing.Color.Red
        Me.RBVW.Location = New System.Drawing.Point(164, 96)
        Me.RBVW.Name = "RBVW"
        Me.RBVW.Size = New System.Drawing.Size(127, 22)
        Me.RBVW.TabIndex = 459
        Me.RBVW.Text = "جملة  فودافون"
        Me.RBVW.UseVisualStyleBackColor = True
        '
        'RBMW
        '
        Me.RBMW.AutoSize = True
        Me.RBMW.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBMW.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBMW.Location = New System.Drawing.Point(312, 96)
        Me.RBMW.Name = "RBMW"
        Me.RBMW.Size = New System.Drawing.Size(119, 22)
        Me.RBMW.TabIndex = 458
        Me.RBMW.Text = "جملة موبينيل"
        Me.RBMW.UseVisualStyleBackColor = True
        '
        'RBAll
        '
        Me.RBAll.AutoSize = True
        Me.RBAll.Checked = True
        Me.RBAll.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBAll.ForeColor = System.Drawing.Color.Blue
        Me.RBAll.Location = New System.Drawing.Point(451, 81)
        Me.RBAll.Name = "RBAll"
        Me.RBAll.Size = New System.Drawing.Size(111, 22)
        Me.RBAll.TabIndex = 457
        Me.RBAll.TabStop = True
        Me.RBAll.Text = "كل الشركات"
        Me.RBAll.UseVisualStyleBackColor = True
        '
        'RBE
        '
        Me.RBE.AutoSize = True
        Me.RBE.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBE.ForeColor = System.Drawing.Color.Lime
        Me.RBE.Location = New System.Drawing.Point(12, 68)
        Me.RBE.Name = "RBE"
        Me.RBE.Size = New System.Drawing.Size(135, 22)
        Me.RBE.TabIndex = 456
        Me.RBE.Text = "قطاعى اتصالات"
        Me.RBE.UseVisualStyleBackColor = True
        '
        'RBV
        '
        Me.RBV.AutoSize = True
        Me.RBV.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBV.ForeColor = System.Drawing.Color.Red
        Me.RBV.Location = New System.Drawing.Point(153, 68)
        Me.RBV.Name = "RBV"
        Me.RBV.Size = New System.Drawing.Size(138, 22)
        Me.RBV.TabIndex = 455
        Me.RBV.Text = "قطاعى فودافون"
        Me.RBV.UseVisualStyleBackColor = True
        '
        'RBM
        '
        Me.RBM.AutoSize = True
        Me.RBM.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBM.Location = New System.Drawing.Point(297, 68)
        Me.RBM.Name = "RBM"
        Me.RBM.Size = New System.Drawing.Size(134, 22)
        Me.RBM.TabIndex = 454
        Me.RBM.Text = "قطاعى موبينيل"
        Me.RBM.UseVisualStyleBackColor = True
        '
        'lblC01
        '
        Me.lblC01.BackColor = System.Drawing.Color.White
        Me.lblC01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC01.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC01.ForeColor = System.Drawing.Color.Black
        Me.lblC01.Location = New System.Drawing.Point(12, 25)
        Me.lblC01.Name = "lblC01"
        Me.lblC01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblC01.Size = New System.Drawing.Size(68, 27)
        Me.lblC01.TabIndex = 452
        Me.lblC01.Text = "0"
        Me.lblC01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(25, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 451
        Me.Label2.Text = "العدد"
        '
        'dataViewGrid2
        '
        Me.dataViewGrid2.AllowUserToAddRows = False
        Me.dataViewGrid2.AllowUserToDeleteRows = False
        Me.dataViewGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataViewGrid2.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataViewGrid2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dataViewGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataViewGrid2.DefaultCellStyle = DataGridViewCellStyle2
        Me.dataViewGrid2.Location = New System.Drawing.Point(12, 124)
        Me.dataViewGrid2.Name = "dataViewGrid2"
        Me.dataViewGrid2.ReadOnly = True
        Me.dataViewGrid2.Size = New System.Drawing.Size(826, 319)
        Me.dataViewGrid2.TabIndex = 447
        '
        'btnTelNum
        '
        Me.btnTelNum.Location = New System.Drawing.Point(403, 12)
        Me.btnTelNum.Name = "btnTelNum"
        Me.btnTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTelNum.Size = New System.Drawing.Size(105, 43)
        Me.btnTelNum.TabIndex = 446
        Me.btnTelNum.Text = "بحث بالرقم او المبلغ"
        Me.btnTelNum.UseVisualStyleBackColor = True
        '
        'txtTelNum
        '
        Me.txtTelNum.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelNum.Location = New System.Drawing.Point(230, 21)
        Me.txtTelNum.Name = "txtTelNum"
        Me.txtTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTelNum.Size = New System.Drawing.Size(167, 33)
        Me.txtTelNum.TabIndex = 445
        Me.txtTelNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SFD
        '
        Me.SFD.DefaultExt = "xls"
        '
        'btnEdate
        '
        Me.btnEdate.Location = New System.Drawing.Point(765, 6)
        Me.btnEdate.Name = "btnEdate"
        Me.btnEdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEdate.Size = New System.Drawing.Size(73, 30)
        Me.btnEdate.TabIndex = 444
        Me.btnEdate.Text = "بحث بالتاريخ"
        Me.btnEdate.UseVisualStyleBackColor = True
        '
        'BDate
        '
        Me.BDate.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.BDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.BDate.Location = New System.Drawing.Point(631, 9)
        Me.BDate.Name = "BDate"
        Me.BDate.Size = New System.Drawing.Size(128, 27)
        Me.BDate.TabIndex = 443
        '
        'lblMony
        '
        Me.lblMony.BackColor = System.Drawing.Color.White
        Me.lblMony.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMony.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMony.ForeColor = System.Drawing.Color.Black
        Me.lblMony.Location = New System.Drawing.Point(108, 25)
        Me.lblMony.Name = "lblMony"
        Me.lblMony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMony.Size = New System.Drawing.Size(102, 27)
        Me.lblMony.TabIndex = 462
        Me.lblMony.Text = "0"
        Me.lblMony.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(139, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(45, 17)
        Me.Label3.TabIndex = 461
        Me.Label3.Text = "المبلغ"
        '
        'btnExp1
        '
        Me.btnExp1.Location = New System.Drawing.Point(765, 88)
        Me.btnExp1.Name = "btnExp1"
        Me.btnExp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExp1.Size = New System.Drawing.Size(73, 30)
        Me.btnExp1.TabIndex = 463
        Me.btnExp1.Text = "تصدير"
        Me.btnExp1.UseVisualStyleBackColor = True
        '
        'btnSheeft
        '
        Me.btnSheeft.Location = New System.Drawing.Point(686, 82)
        Me.btnSheeft.Name = "btnSheeft"
        Me.btnSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSheeft.Size = New System.Drawing.Size(73, 36)
        Me.btnSheeft.TabIndex = 465
        Me.btnSheeft.Text = "بحث بالشيفت"
        Me.btnSheeft.UseVisualStyleBackColor = True
        '
        'txtSheeft
        '
        Me.txtSheeft.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSheeft.Location = New System.Drawing.Point(603, 85)
        Me.txtSheeft.Name = "txtSheeft"
        Me.txtSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheeft.Size = New System.Drawing.Size(77, 33)
        Me.txtSheeft.TabIndex = 464
        Me.txtSheeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbEuser
        '
        Me.cmbEuser.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEuser.FormattingEnabled = True
        Me.cmbEuser.Location = New System.Drawing.Point(603, 55)
        Me.cmbEuser.Name = "cmbEuser"
        Me.cmbEuser.Size = New System.Drawing.Size(235, 24)
        Me.cmbEuser.TabIndex = 466
        '
        'frmAnalyser2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(850, 455)
        Me.Controls.Add(Me.cmbEuser)
        Me.Controls.Add(Me.btnSheeft)
        Me.Controls.Add(Me.txtSheeft)
        Me.Controls.Add(Me.btnExp1)
        Me.Controls.Add(Me.lblMony)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RBEW)
        Me.Controls.Add(Me.RBVW)
        Me.Controls.Add(Me.RBMW)
        Me.Controls.Add(Me.RBAll)
        Me.Controls.Add(Me.RBE)
        Me.Controls.Add(Me.RBV)
        Me.Controls.Add(Me.RBM)
        Me.Controls.Add(Me.lblC01)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dataViewGrid2)
        Me.Controls.Add(Me.btnTelNum)
        Me.Controls.Add(Me.txtTelNum)
        Me.Controls.Add(Me.btnEdate)
        Me.Controls.Add(Me.BDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmAnalyser2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "عمليات ناجحة"
        CType(Me.dataViewGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RBEW As System.Windows.Forms.RadioButton
    Friend WithEvents RBVW As System.Windows.Forms.RadioButton
    Friend WithEvents RBMW As System.Windows.Forms.RadioButton
    Friend WithEvents RBAll As System.Windows.Forms.RadioButton
    Friend WithEvents RBE As System.Windows.Forms.RadioButton
    Friend WithEvents RBV As System.Windows.Forms.RadioButton
    Friend WithEvents RBM As System.Windows.Forms.RadioButton
    Friend WithEvents lblC01 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dataViewGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents btnTelNum As System.Windows.Forms.Button
    Friend WithEvents txtTelNum As System.Windows.Forms.TextBox
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnEdate As System.Windows.Forms.Button
    Friend WithEvents BDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMony As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnExp1 As System.Windows.Forms.Button
    Friend WithEvents btnSheeft As System.Windows.Forms.Button
    Friend WithEvents txtSheeft As System.Windows.Forms.TextBox
    Friend WithEvents cmbEuser As System.Windows.Forms.ComboBox
End Class
