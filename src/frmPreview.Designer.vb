<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreview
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
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.txtPrevMony = New System.Windows.Forms.TextBox()
        Me.txtNumPrev = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtType
        '
        Me.txtType.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtType.Font = New System.Drawing.Font("Microsoft Sans Serif", 40.0!, System.Drawing.FontStyle.Bold)
        Me.txtType.Location = New System.Drawing.Point(869, 20)
        Me.txtType.Name = "txtType"
        Me.txtType.ReadOnly = True
        Me.txtType.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtType.Size = New System.Drawing.Size(195, 68)
        Me.txtType.TabIndex = 0
        Me.txtType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrevMony
        '
        Me.txtPrevMony.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtPrevMony.Font = New System.Drawing.Font("Microsoft Sans Serif", 40.0!, System.Drawing.FontStyle.Bold)
        Me.txtPrevMony.Location = New System.Drawing.Point(9, 20)
        Me.txtPrevMony.Name = "txtPrevMony"
        Me.txtPrevMony.ReadOnly = True
        Me.txtPrevMony.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtPrevMony.Size = New System.Drawing.Size(195, 68)
        Me.txtPrevMony.TabIndex = 1
        Me.txtPrevMony.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumPrev
        '
        Me.txtNumPrev.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtNumPrev.Font = New System.Drawing.Font("Microsoft Sans Serif", 120.0!, System.Drawing.FontStyle.Bold)
        Me.txtNumPrev.Location = New System.Drawing.Point(9, 118)
        Me.txtNumPrev.Name = "txtNumPrev"
        Me.txtNumPrev.ReadOnly = True
        Me.txtNumPrev.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNumPrev.Size = New System.Drawing.Size(1055, 189)
        Me.txtNumPrev.TabIndex = 2
        Me.txtNumPrev.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Maroon
        Me.ClientSize = New System.Drawing.Size(1076, 330)
        Me.Controls.Add(Me.txtNumPrev)
        Me.Controls.Add(Me.txtPrevMony)
        Me.Controls.Add(Me.txtType)
        Me.Name = "frmPreview"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "شاشة العرض"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents txtPrevMony As System.Windows.Forms.TextBox
    Friend WithEvents txtNumPrev As System.Windows.Forms.TextBox
End Class
