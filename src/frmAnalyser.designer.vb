<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyser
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
        Dim DataGridViewCellStyle75 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle76 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BDate = New System.Windows.Forms.DateTimePicker()
        Me.btnEdate = New System.Windows.Forms.Button()
        Me.txtTelNum = New System.Windows.Forms.TextBox()
        Me.btnTelNum = New System.Windows.Forms.Button()
        Me.dataViewGrid = New System.Windows.Forms.DataGridView()
        Me.lstNumbers = New System.Windows.Forms.ListBox()
        Me.lblC01 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.btnExp1 = New System.Windows.Forms.Button()
        Me.RBE = New System.Windows.Forms.RadioButton()
        Me.RBV = New System.Windows.Forms.RadioButton()
        Me.RBM = New System.Windows.Forms.RadioButton()
        Me.RBAll = New System.Windows.Forms.RadioButton()
        Me.btnSheeft = New System.Windows.Forms.Button()
        Me.txtSheeft = New System.Windows.Forms.TextBox()
        CType(Me.dataViewGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BDate
        '
        Me.BDate.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.BDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.BDate.Location = New System.Drawing.Point(400, 13)
        Me.BDate.Name = "BDate"
        Me.BDate.Size = New System.Drawing.Size(128, 27)
        Me.BDate.TabIndex = 244
        '
        'btnEdate
        '
        Me.btnEdate.Location = New System.Drawing.Point(534, 10)
        Me.btnEdate.Name = "btnEdate"
        Me.btnEdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEdate.Size = New System.Drawing.Size(73, 30)
        Me.btnEdate.TabIndex = 245
        Me.btnEdate.Text = "بحث بالتاريخ"
        Me.btnEdate.UseVisualStyleBackColor = True
        '
        'txtTelNum
        '
        Me.txtTelNum.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelNum.Location = New System.Drawing.Point(99, 11)
        Me.txtTelNum.Name = "txtTelNum"
        Me.txtTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTelNum.Size = New System.Drawing.Size(172, 33)
        Me.txtTelNum.TabIndex = 323
        Me.txtTelNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTelNum
        '
        Me.btnTelNum.Location = New System.Drawing.Point(280, 1)
        Me.btnTelNum.Name = "btnTelNum"
        Me.btnTelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTelNum.Size = New System.Drawing.Size(105, 44)
        Me.btnTelNum.TabIndex = 324
        Me.btnTelNum.Text = "بحث بالرقم او المبلغ"
        Me.btnTelNum.UseVisualStyleBackColor = True
        '
        'dataViewGrid
        '
        Me.dataViewGrid.AllowUserToAddRows = False
        Me.dataViewGrid.AllowUserToDeleteRows = False
        Me.dataViewGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dataViewGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle75.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle75.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle75.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle75.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle75.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle75.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle75.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataViewGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle75
        Me.dataViewGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle76.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle76.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle76.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle76.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle76.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle76.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataViewGrid.DefaultCellStyle = DataGridViewCellStyle76
        Me.dataViewGrid.Location = New System.Drawing.Point(12, 90)
        Me.dataViewGrid.Name = "dataViewGrid"
        Me.dataViewGrid.ReadOnly = True
        Me.dataViewGrid.Size = New System.Drawing.Size(769, 407)
        Me.dataViewGrid.TabIndex = 325
        '
        'lstNumbers
        '
        Me.lstNumbers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstNumbers.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstNumbers.FormattingEnabled = True
        Me.lstNumbers.ItemHeight = 14
        Me.lstNumbers.Location = New System.Drawing.Point(787, 50)
        Me.lstNumbers.Name = "lstNumbers"
        Me.lstNumbers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstNumbers.Size = New System.Drawing.Size(133, 452)
        Me.lstNumbers.Sorted = True
        Me.lstNumbers.TabIndex = 326
        '
        'lblC01
        '
        Me.lblC01.BackColor = System.Drawing.Color.White
        Me.lblC01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC01.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC01.ForeColor = System.Drawing.Color.Black
        Me.lblC01.Location = New System.Drawing.Point(12, 18)
        Me.lblC01.Name = "lblC01"
        Me.lblC01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblC01.Size = New System.Drawing.Size(68, 27)
        Me.lblC01.TabIndex = 330
        Me.lblC01.Text = "0"
        Me.lblC01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(25, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 329
        Me.Label2.Text = "العدد"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.White
        Me.lblCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCount.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(788, 16)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCount.Size = New System.Drawing.Size(68, 27)
        Me.lblCount.TabIndex = 328
        Me.lblCount.Text = "0"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(862, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(67, 17)
        Me.Label13.TabIndex = 327
        Me.Label13.Text = "عدد الغير"
        '
        'SFD
        '
        Me.SFD.DefaultExt = "xls"
        '
        'btnExp1
        '
        Me.btnExp1.Location = New System.Drawing.Point(647, 12)
        Me.btnExp1.Name = "btnExp1"
        Me.btnExp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExp1.Size = New System.Drawing.Size(134, 30)
        Me.btnExp1.TabIndex = 331
        Me.btnExp1.Text = "تصدير الغير موجود"
        Me.btnExp1.UseVisualStyleBackColor = True
        '
        'RBE
        '
        Me.RBE.AutoSize = True
        Me.RBE.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBE.ForeColor = System.Drawing.Color.Lime
        Me.RBE.Location = New System.Drawing.Point(371, 56)
        Me.RBE.Name = "RBE"
        Me.RBE.Size = New System.Drawing.Size(79, 22)
        Me.RBE.TabIndex = 438
        Me.RBE.Text = "اتصالات"
        Me.RBE.UseVisualStyleBackColor = True
        '
        'RBV
        '
        Me.RBV.AutoSize = True
        Me.RBV.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBV.ForeColor = System.Drawing.Color.Red
        Me.RBV.Location = New System.Drawing.Point(456, 55)
        Me.RBV.Name = "RBV"
        Me.RBV.Size = New System.Drawing.Size(82, 22)
        Me.RBV.TabIndex = 437
        Me.RBV.Text = "فودافون"
        Me.RBV.UseVisualStyleBackColor = True
        '
        'RBM
        '
        Me.RBM.AutoSize = True
        Me.RBM.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBM.Location = New System.Drawing.Point(544, 55)
        Me.RBM.Name = "RBM"
        Me.RBM.Size = New System.Drawing.Size(78, 22)
        Me.RBM.TabIndex = 436
        Me.RBM.Text = "موبينيل"
        Me.RBM.UseVisualStyleBackColor = True
        '
        'RBAll
        '
        Me.RBAll.AutoSize = True
        Me.RBAll.Checked = True
        Me.RBAll.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBAll.ForeColor = System.Drawing.Color.Blue
        Me.RBAll.Location = New System.Drawing.Point(641, 55)
        Me.RBAll.Name = "RBAll"
        Me.RBAll.Size = New System.Drawing.Size(111, 22)
        Me.RBAll.TabIndex = 439
        Me.RBAll.TabStop = True
        Me.RBAll.Text = "كل الشركات"
        Me.RBAll.UseVisualStyleBackColor = True
        '
        'btnSheeft
        '
        Me.btnSheeft.Location = New System.Drawing.Point(116, 51)
        Me.btnSheeft.Name = "btnSheeft"
        Me.btnSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSheeft.Size = New System.Drawing.Size(142, 33)
        Me.btnSheeft.TabIndex = 467
        Me.btnSheeft.Text = "بحث بالشيفت"
        Me.btnSheeft.UseVisualStyleBackColor = True
        '
        'txtSheeft
        '
        Me.txtSheeft.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSheeft.Location = New System.Drawing.Point(14, 51)
        Me.txtSheeft.Name = "txtSheeft"
        Me.txtSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheeft.Size = New System.Drawing.Size(96, 33)
        Me.txtSheeft.TabIndex = 466
        Me.txtSheeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmAnalyser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(932, 509)
        Me.Controls.Add(Me.btnSheeft)
        Me.Controls.Add(Me.txtSheeft)
        Me.Controls.Add(Me.RBAll)
        Me.Controls.Add(Me.RBE)
        Me.Controls.Add(Me.RBV)
        Me.Controls.Add(Me.RBM)
        Me.Controls.Add(Me.btnExp1)
        Me.Controls.Add(Me.lblC01)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lstNumbers)
        Me.Controls.Add(Me.dataViewGrid)
        Me.Controls.Add(Me.btnTelNum)
        Me.Controls.Add(Me.txtTelNum)
        Me.Controls.Add(Me.btnEdate)
        Me.Controls.Add(Me.BDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAnalyser"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "شاشة عرض وتحليل الرسائل المبيعات"
        CType(Me.dataViewGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnEdate As System.Windows.Forms.Button
    Friend WithEvents txtTelNum As System.Windows.Forms.TextBox
    Friend WithEvents btnTelNum As System.Windows.Forms.Button
    Friend WithEvents dataViewGrid As System.Windows.Forms.DataGridView
    Friend WithEvents lstNumbers As System.Windows.Forms.ListBox
    Friend WithEvents lblC01 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnExp1 As System.Windows.Forms.Button
    Friend WithEvents RBE As System.Windows.Forms.RadioButton
    Friend WithEvents RBV As System.Windows.Forms.RadioButton
    Friend WithEvents RBM As System.Windows.Forms.RadioButton
    Friend WithEvents RBAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnSheeft As System.Windows.Forms.Button
    Friend WithEvents txtSheeft As System.Windows.Forms.TextBox
End Class
