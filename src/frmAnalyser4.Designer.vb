<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyser4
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnExp1 = New System.Windows.Forms.Button()
        Me.lblMony = New System.Windows.Forms.Label()
        Me.RBMW = New System.Windows.Forms.RadioButton()
        Me.RBAll = New System.Windows.Forms.RadioButton()
        Me.RBE = New System.Windows.Forms.RadioButton()
        Me.RBEW = New System.Windows.Forms.RadioButton()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RBVW = New System.Windows.Forms.RadioButton()
        Me.RBV = New System.Windows.Forms.RadioButton()
        Me.RBM = New System.Windows.Forms.RadioButton()
        Me.lblC01 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dataViewGrid2 = New System.Windows.Forms.DataGridView()
        Me.btnTelNum = New System.Windows.Forms.Button()
        Me.txtTelNum = New System.Windows.Forms.TextBox()
        Me.btnEdate = New System.Windows.Forms.Button()
        Me.BDate = New System.Windows.Forms.DateTimePicker()
        Me.btnSheeft = New System.Windows.Forms.Button()
        Me.txtSheeft = New System.Windows.Forms.TextBox()
        CType(Me.dataViewGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExp1
        '
        Me.btnExp1.Location = New System.Drawing.Point(12, 73)
        Me.btnExp1.Name = "btnExp1"
        Me.btnExp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExp1.Size = New System.Drawing.Size(101, 30)
        Me.btnExp1.TabIndex = 496
        Me.btnExp1.Text = "تصدير"
        Me.btnExp1.UseVisualStyleBackColor = True
        '
        'lblMony
        '
        Me.lblMony.BackColor = System.Drawing.Color.White
        Me.lblMony.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMony.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMony.ForeColor = System.Drawing.Color.Black
        Me.lblMony.Location = New System.Drawing.Point(108, 26)
        Me.lblMony.Name = "lblMony"
        Me.lblMony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMony.Size = New System.Drawing.Size(102, 27)
        Me.lblMony.TabIndex = 495
        Me.lblMony.Text = "0"
        Me.lblMony.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RBMW
        '
        Me.RBMW.AutoSize = True
        Me.RBMW.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBMW.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBMW.Location = New System.Drawing.Point(423, 97)
        Me.RBMW.Name = "RBMW"
        Me.RBMW.Size = New System.Drawing.Size(119, 22)
        Me.RBMW.TabIndex = 491
        Me.RBMW.Text = "جملة موبينيل"
        Me.RBMW.UseVisualStyleBackColor = True
        '
        'RBAll
        '
        Me.RBAll.AutoSize = True
        Me.RBAll.Checked = True
        Me.RBAll.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBAll.ForeColor = System.Drawing.Color.Blue
        Me.RBAll.Location = New System.Drawing.Point(550, 81)
        Me.RBAll.Name = "RBAll"
        Me.RBAll.Size = New System.Drawing.Size(111, 22)
        Me.RBAll.TabIndex = 490
        Me.RBAll.TabStop = True
        Me.RBAll.Text = "كل الشركات"
        Me.RBAll.UseVisualStyleBackColor = True
        '
        'RBE
        '
        Me.RBE.AutoSize = True
        Me.RBE.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBE.ForeColor = System.Drawing.Color.Lime
        Me.RBE.Location = New System.Drawing.Point(123, 69)
        Me.RBE.Name = "RBE"
        Me.RBE.Size = New System.Drawing.Size(135, 22)
        Me.RBE.TabIndex = 489
        Me.RBE.Text = "قطاعى اتصالات"
        Me.RBE.UseVisualStyleBackColor = True
        '
        'RBEW
        '
        Me.RBEW.AutoSize = True
        Me.RBEW.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBEW.ForeColor = System.Drawing.Color.Lime
        Me.RBEW.Location = New System.Drawing.Point(134, 97)
        Me.RBEW.Name = "RBEW"
        Me.RBEW.Size = New System.Drawing.Size(124, 22)
        Me.RBEW.TabIndex = 493
        Me.RBEW.Text = "جملة  اتصالات"
        Me.RBEW.UseVisualStyleBackColor = True
        '
        'SFD
        '
        Me.SFD.DefaultExt = "xls"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(139, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(45, 17)
        Me.Label3.TabIndex = 494
        Me.Label3.Text = "المبلغ"
        '
        'RBVW
        '
        Me.RBVW.AutoSize = True
        Me.RBVW.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBVW.ForeColor = System.Drawing.Color.Red
        Me.RBVW.Location = New System.Drawing.Point(275, 97)
        Me.RBVW.Name = "RBVW"
        Me.RBVW.Size = New System.Drawing.Size(127, 22)
        Me.RBVW.TabIndex = 492
        Me.RBVW.Text = "جملة  فودافون"
        Me.RBVW.UseVisualStyleBackColor = True
        '
        'RBV
        '
        Me.RBV.AutoSize = True
        Me.RBV.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBV.ForeColor = System.Drawing.Color.Red
        Me.RBV.Location = New System.Drawing.Point(264, 69)
        Me.RBV.Name = "RBV"
        Me.RBV.Size = New System.Drawing.Size(138, 22)
        Me.RBV.TabIndex = 488
        Me.RBV.Text = "قطاعى فودافون"
        Me.RBV.UseVisualStyleBackColor = True
        '
        'RBM
        '
        Me.RBM.AutoSize = True
        Me.RBM.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBM.Location = New System.Drawing.Point(408, 69)
        Me.RBM.Name = "RBM"
        Me.RBM.Size = New System.Drawing.Size(134, 22)
        Me.RBM.TabIndex = 487
        Me.RBM.Text = "قطاعى موبينيل"
        Me.RBM.UseVisualStyleBackColor = True
        '
        'lblC01
        '
        Me.lblC01.BackColor = System.Drawing.Color.White
        Me.lblC01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC01.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC01.ForeColor = System.Drawing.Color.Black
        Me.lblC01.Location = New System.Drawing.Point(12, 26)
        Me.lblC01.Name = "lblC01"
        Me.lblC01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblC01.Size = New System.Drawing.Size(68, 27)
        Me.lblC01.TabIndex = 486
        Me.lblC01.Text = "0"
        Me.lblC01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(25, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 485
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataViewGrid2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dataViewGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataViewGrid2.DefaultCellStyle = DataGridViewCellStyle4
        Me.dataViewGrid2.Location = New System.Drawing.Point(12, 125)
        Me.dataViewGrid2.Name = "dataViewGrid2"
        Me.dataViewGrid2.ReadOnly = True
        Me.dataViewGrid2.Size = New System.Drawing.Size(790, 295)
        Me.dataViewGrid2.TabIndex = 484
        '
        'btnTelNum
        '
        Me.btnTelNum.Location = New System.Drawing.Point(408, 12)
        Me.btnTelNum.Name = "btnTelNum"
        Me.btnTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTelNum.Size = New System.Drawing.Size(105, 44)
        Me.btnTelNum.TabIndex = 483
        Me.btnTelNum.Text = "بحث بالرقم او المبلغ"
        Me.btnTelNum.UseVisualStyleBackColor = True
        '
        'txtTelNum
        '
        Me.txtTelNum.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelNum.Location = New System.Drawing.Point(230, 22)
        Me.txtTelNum.Name = "txtTelNum"
        Me.txtTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTelNum.Size = New System.Drawing.Size(172, 33)
        Me.txtTelNum.TabIndex = 482
        Me.txtTelNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEdate
        '
        Me.btnEdate.Location = New System.Drawing.Point(729, 12)
        Me.btnEdate.Name = "btnEdate"
        Me.btnEdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEdate.Size = New System.Drawing.Size(73, 30)
        Me.btnEdate.TabIndex = 481
        Me.btnEdate.Text = "بحث بالتاريخ"
        Me.btnEdate.UseVisualStyleBackColor = True
        '
        'BDate
        '
        Me.BDate.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.BDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.BDate.Location = New System.Drawing.Point(595, 15)
        Me.BDate.Name = "BDate"
        Me.BDate.Size = New System.Drawing.Size(128, 27)
        Me.BDate.TabIndex = 480
        '
        'btnSheeft
        '
        Me.btnSheeft.Location = New System.Drawing.Point(697, 48)
        Me.btnSheeft.Name = "btnSheeft"
        Me.btnSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSheeft.Size = New System.Drawing.Size(105, 36)
        Me.btnSheeft.TabIndex = 498
        Me.btnSheeft.Text = "بحث بالشيفت"
        Me.btnSheeft.UseVisualStyleBackColor = True
        '
        'txtSheeft
        '
        Me.txtSheeft.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSheeft.Location = New System.Drawing.Point(697, 86)
        Me.txtSheeft.Name = "txtSheeft"
        Me.txtSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheeft.Size = New System.Drawing.Size(105, 33)
        Me.txtSheeft.TabIndex = 497
        Me.txtSheeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmAnalyser4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(814, 432)
        Me.Controls.Add(Me.btnSheeft)
        Me.Controls.Add(Me.txtSheeft)
        Me.Controls.Add(Me.btnExp1)
        Me.Controls.Add(Me.lblMony)
        Me.Controls.Add(Me.RBMW)
        Me.Controls.Add(Me.RBAll)
        Me.Controls.Add(Me.RBE)
        Me.Controls.Add(Me.RBEW)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RBVW)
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
        Me.Name = "frmAnalyser4"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "العمليات المحذوفة"
        CType(Me.dataViewGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExp1 As System.Windows.Forms.Button
    Friend WithEvents lblMony As System.Windows.Forms.Label
    Friend WithEvents RBMW As System.Windows.Forms.RadioButton
    Friend WithEvents RBAll As System.Windows.Forms.RadioButton
    Friend WithEvents RBE As System.Windows.Forms.RadioButton
    Friend WithEvents RBEW As System.Windows.Forms.RadioButton
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RBVW As System.Windows.Forms.RadioButton
    Friend WithEvents RBV As System.Windows.Forms.RadioButton
    Friend WithEvents RBM As System.Windows.Forms.RadioButton
    Friend WithEvents lblC01 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dataViewGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents btnTelNum As System.Windows.Forms.Button
    Friend WithEvents txtTelNum As System.Windows.Forms.TextBox
    Friend WithEvents btnEdate As System.Windows.Forms.Button
    Friend WithEvents BDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSheeft As System.Windows.Forms.Button
    Friend WithEvents txtSheeft As System.Windows.Forms.TextBox
End Class
