<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasicCalc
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGainMonyLem = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGainValue = New System.Windows.Forms.TextBox()
        Me.btnSaveUsb = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(455, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(100, 17)
        Me.Label3.TabIndex = 496
        Me.Label3.Text = "المبلغ اقل من "
        '
        'txtGainMonyLem
        '
        Me.txtGainMonyLem.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGainMonyLem.Location = New System.Drawing.Point(332, 28)
        Me.txtGainMonyLem.Name = "txtGainMonyLem"
        Me.txtGainMonyLem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGainMonyLem.Size = New System.Drawing.Size(106, 33)
        Me.txtGainMonyLem.TabIndex = 495
        Me.txtGainMonyLem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(226, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(99, 17)
        Me.Label1.TabIndex = 498
        Me.Label1.Text = "قم بزيادة مبلغ"
        '
        'txtGainValue
        '
        Me.txtGainValue.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGainValue.Location = New System.Drawing.Point(103, 28)
        Me.txtGainValue.Name = "txtGainValue"
        Me.txtGainValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGainValue.Size = New System.Drawing.Size(106, 33)
        Me.txtGainValue.TabIndex = 497
        Me.txtGainValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSaveUsb
        '
        Me.btnSaveUsb.Location = New System.Drawing.Point(23, 28)
        Me.btnSaveUsb.Name = "btnSaveUsb"
        Me.btnSaveUsb.Size = New System.Drawing.Size(56, 33)
        Me.btnSaveUsb.TabIndex = 499
        Me.btnSaveUsb.Text = "حفظ"
        Me.btnSaveUsb.UseVisualStyleBackColor = True
        '
        'frmBasicCalc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(566, 108)
        Me.Controls.Add(Me.btnSaveUsb)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtGainValue)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtGainMonyLem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmBasicCalc"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "قواعد المحاسبة"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtGainMonyLem As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtGainValue As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveUsb As System.Windows.Forms.Button
End Class
