<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSheftClose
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
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSheft = New System.Windows.Forms.Label()
        Me.btnCloseSheft = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(250, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 23)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "رقم الشيفت"
        '
        'lblSheft
        '
        Me.lblSheft.AutoSize = True
        Me.lblSheft.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheft.ForeColor = System.Drawing.Color.Yellow
        Me.lblSheft.Location = New System.Drawing.Point(150, 30)
        Me.lblSheft.Name = "lblSheft"
        Me.lblSheft.Size = New System.Drawing.Size(24, 25)
        Me.lblSheft.TabIndex = 1
        Me.lblSheft.Text = "0"
        '
        'btnCloseSheft
        '
        Me.btnCloseSheft.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseSheft.Location = New System.Drawing.Point(90, 80)
        Me.btnCloseSheft.Name = "btnCloseSheft"
        Me.btnCloseSheft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCloseSheft.Size = New System.Drawing.Size(249, 51)
        Me.btnCloseSheft.TabIndex = 2
        Me.btnCloseSheft.Text = "إقفال شيفت"
        Me.btnCloseSheft.UseVisualStyleBackColor = True
        '
        'frmSheftClose
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkRed
        Me.ClientSize = New System.Drawing.Size(430, 160)
        Me.Controls.Add(Me.btnCloseSheft)
        Me.Controls.Add(Me.lblSheft)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSheftClose"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "إقفال شيفت"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSheft As System.Windows.Forms.Label
    Friend WithEvents btnCloseSheft As System.Windows.Forms.Button
End Class
