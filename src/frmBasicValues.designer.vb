<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasicValues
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
        Me.btnOKPrev = New System.Windows.Forms.Button()
        Me.RBE = New System.Windows.Forms.RadioButton()
        Me.RBV = New System.Windows.Forms.RadioButton()
        Me.RBM = New System.Windows.Forms.RadioButton()
        Me.txtEmony = New System.Windows.Forms.TextBox()
        Me.lstValues = New System.Windows.Forms.ListBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnOKPrev
        '
        Me.btnOKPrev.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOKPrev.Location = New System.Drawing.Point(151, 105)
        Me.btnOKPrev.Name = "btnOKPrev"
        Me.btnOKPrev.Size = New System.Drawing.Size(127, 38)
        Me.btnOKPrev.TabIndex = 416
        Me.btnOKPrev.Text = "حفظ"
        Me.btnOKPrev.UseVisualStyleBackColor = True
        '
        'RBE
        '
        Me.RBE.AutoSize = True
        Me.RBE.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBE.ForeColor = System.Drawing.Color.Lime
        Me.RBE.Location = New System.Drawing.Point(291, 105)
        Me.RBE.Name = "RBE"
        Me.RBE.Size = New System.Drawing.Size(138, 39)
        Me.RBE.TabIndex = 466
        Me.RBE.Text = "اتصالات"
        Me.RBE.UseVisualStyleBackColor = True
        '
        'RBV
        '
        Me.RBV.AutoSize = True
        Me.RBV.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBV.ForeColor = System.Drawing.Color.Red
        Me.RBV.Location = New System.Drawing.Point(284, 60)
        Me.RBV.Name = "RBV"
        Me.RBV.Size = New System.Drawing.Size(145, 39)
        Me.RBV.TabIndex = 465
        Me.RBV.Text = "فودافون"
        Me.RBV.UseVisualStyleBackColor = True
        '
        'RBM
        '
        Me.RBM.AutoSize = True
        Me.RBM.Checked = True
        Me.RBM.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RBM.Location = New System.Drawing.Point(296, 15)
        Me.RBM.Name = "RBM"
        Me.RBM.Size = New System.Drawing.Size(133, 39)
        Me.RBM.TabIndex = 464
        Me.RBM.TabStop = True
        Me.RBM.Text = "موبينيل"
        Me.RBM.UseVisualStyleBackColor = True
        '
        'txtEmony
        '
        Me.txtEmony.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEmony.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmony.Location = New System.Drawing.Point(151, 59)
        Me.txtEmony.Name = "txtEmony"
        Me.txtEmony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmony.Size = New System.Drawing.Size(127, 40)
        Me.txtEmony.TabIndex = 463
        Me.txtEmony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lstValues
        '
        Me.lstValues.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstValues.FormattingEnabled = True
        Me.lstValues.ItemHeight = 24
        Me.lstValues.Location = New System.Drawing.Point(12, 10)
        Me.lstValues.Name = "lstValues"
        Me.lstValues.Size = New System.Drawing.Size(133, 244)
        Me.lstValues.TabIndex = 467
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDel.Location = New System.Drawing.Point(151, 149)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(127, 38)
        Me.btnDel.TabIndex = 468
        Me.btnDel.Text = "حذف"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'frmBasicValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 266)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.lstValues)
        Me.Controls.Add(Me.RBE)
        Me.Controls.Add(Me.RBV)
        Me.Controls.Add(Me.RBM)
        Me.Controls.Add(Me.txtEmony)
        Me.Controls.Add(Me.btnOKPrev)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmBasicValues"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "قيم الشحن المسموحة"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOKPrev As System.Windows.Forms.Button
    Friend WithEvents RBE As System.Windows.Forms.RadioButton
    Friend WithEvents RBV As System.Windows.Forms.RadioButton
    Friend WithEvents RBM As System.Windows.Forms.RadioButton
    Friend WithEvents txtEmony As System.Windows.Forms.TextBox
    Friend WithEvents lstValues As System.Windows.Forms.ListBox
    Friend WithEvents btnDel As System.Windows.Forms.Button
End Class
