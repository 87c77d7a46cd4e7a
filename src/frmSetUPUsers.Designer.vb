<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetUPUsers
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
        Me.LstNames = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.CK01 = New System.Windows.Forms.CheckBox()
        Me.CK02 = New System.Windows.Forms.CheckBox()
        Me.CK03 = New System.Windows.Forms.CheckBox()
        Me.CK04 = New System.Windows.Forms.CheckBox()
        Me.CK10 = New System.Windows.Forms.CheckBox()
        Me.CK09 = New System.Windows.Forms.CheckBox()
        Me.CK08 = New System.Windows.Forms.CheckBox()
        Me.CK06 = New System.Windows.Forms.CheckBox()
        Me.CK07 = New System.Windows.Forms.CheckBox()
        Me.CK05 = New System.Windows.Forms.CheckBox()
        Me.CK01X = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'LstNames
        '
        Me.LstNames.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstNames.FormattingEnabled = True
        Me.LstNames.ItemHeight = 14
        Me.LstNames.Location = New System.Drawing.Point(575, 12)
        Me.LstNames.Name = "LstNames"
        Me.LstNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LstNames.Size = New System.Drawing.Size(145, 284)
        Me.LstNames.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(484, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(54, 19)
        Me.Label2.TabIndex = 246
        Me.Label2.Text = "الاسم"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(335, 27)
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(124, 27)
        Me.txtName.TabIndex = 245
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(465, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(94, 19)
        Me.Label1.TabIndex = 248
        Me.Label1.Text = "كلمة المرور"
        '
        'txtPass
        '
        Me.txtPass.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPass.Location = New System.Drawing.Point(335, 70)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPass.Size = New System.Drawing.Size(124, 27)
        Me.txtPass.TabIndex = 247
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDel.Location = New System.Drawing.Point(335, 120)
        Me.btnDel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDel.Size = New System.Drawing.Size(99, 30)
        Me.btnDel.TabIndex = 362
        Me.btnDel.Text = "حذف"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(442, 120)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAdd.Size = New System.Drawing.Size(99, 30)
        Me.btnAdd.TabIndex = 361
        Me.btnAdd.Text = "حفظ"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'CK01
        '
        Me.CK01.AutoSize = True
        Me.CK01.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK01.ForeColor = System.Drawing.Color.Black
        Me.CK01.Location = New System.Drawing.Point(83, 27)
        Me.CK01.Name = "CK01"
        Me.CK01.Size = New System.Drawing.Size(194, 22)
        Me.CK01.TabIndex = 363
        Me.CK01.Text = "شاشة الشحن القطاعى"
        Me.CK01.UseVisualStyleBackColor = True
        '
        'CK02
        '
        Me.CK02.AutoSize = True
        Me.CK02.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK02.ForeColor = System.Drawing.Color.Black
        Me.CK02.Location = New System.Drawing.Point(96, 83)
        Me.CK02.Name = "CK02"
        Me.CK02.Size = New System.Drawing.Size(181, 22)
        Me.CK02.TabIndex = 364
        Me.CK02.Text = "شاشة الشحن المتنوع"
        Me.CK02.UseVisualStyleBackColor = True
        '
        'CK03
        '
        Me.CK03.AutoSize = True
        Me.CK03.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK03.ForeColor = System.Drawing.Color.Black
        Me.CK03.Location = New System.Drawing.Point(124, 111)
        Me.CK03.Name = "CK03"
        Me.CK03.Size = New System.Drawing.Size(153, 22)
        Me.CK03.TabIndex = 365
        Me.CK03.Text = "إدخال رقم قطاعى"
        Me.CK03.UseVisualStyleBackColor = True
        '
        'CK04
        '
        Me.CK04.AutoSize = True
        Me.CK04.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK04.ForeColor = System.Drawing.Color.Black
        Me.CK04.Location = New System.Drawing.Point(139, 139)
        Me.CK04.Name = "CK04"
        Me.CK04.Size = New System.Drawing.Size(138, 22)
        Me.CK04.TabIndex = 366
        Me.CK04.Text = "إدخال رقم جملة"
        Me.CK04.UseVisualStyleBackColor = True
        '
        'CK10
        '
        Me.CK10.AutoSize = True
        Me.CK10.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK10.ForeColor = System.Drawing.Color.Black
        Me.CK10.Location = New System.Drawing.Point(160, 307)
        Me.CK10.Name = "CK10"
        Me.CK10.Size = New System.Drawing.Size(117, 22)
        Me.CK10.TabIndex = 367
        Me.CK10.Text = "المستخدمين"
        Me.CK10.UseVisualStyleBackColor = True
        '
        'CK09
        '
        Me.CK09.AutoSize = True
        Me.CK09.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK09.ForeColor = System.Drawing.Color.Black
        Me.CK09.Location = New System.Drawing.Point(187, 279)
        Me.CK09.Name = "CK09"
        Me.CK09.Size = New System.Drawing.Size(90, 22)
        Me.CK09.TabIndex = 368
        Me.CK09.Text = "الاعدادات"
        Me.CK09.UseVisualStyleBackColor = True
        '
        'CK08
        '
        Me.CK08.AutoSize = True
        Me.CK08.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK08.ForeColor = System.Drawing.Color.Black
        Me.CK08.Location = New System.Drawing.Point(211, 251)
        Me.CK08.Name = "CK08"
        Me.CK08.Size = New System.Drawing.Size(66, 22)
        Me.CK08.TabIndex = 369
        Me.CK08.Text = "تقارير"
        Me.CK08.UseVisualStyleBackColor = True
        '
        'CK06
        '
        Me.CK06.AutoSize = True
        Me.CK06.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK06.ForeColor = System.Drawing.Color.Black
        Me.CK06.Location = New System.Drawing.Point(139, 195)
        Me.CK06.Name = "CK06"
        Me.CK06.Size = New System.Drawing.Size(138, 22)
        Me.CK06.TabIndex = 370
        Me.CK06.Text = "عمليات الشيفت"
        Me.CK06.UseVisualStyleBackColor = True
        '
        'CK07
        '
        Me.CK07.AutoSize = True
        Me.CK07.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK07.ForeColor = System.Drawing.Color.Black
        Me.CK07.Location = New System.Drawing.Point(140, 223)
        Me.CK07.Name = "CK07"
        Me.CK07.Size = New System.Drawing.Size(137, 22)
        Me.CK07.TabIndex = 371
        Me.CK07.Text = "قواعد المحاسبة"
        Me.CK07.UseVisualStyleBackColor = True
        '
        'CK05
        '
        Me.CK05.AutoSize = True
        Me.CK05.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK05.ForeColor = System.Drawing.Color.Black
        Me.CK05.Location = New System.Drawing.Point(44, 167)
        Me.CK05.Name = "CK05"
        Me.CK05.Size = New System.Drawing.Size(233, 22)
        Me.CK05.TabIndex = 372
        Me.CK05.Text = "الرسائل للمبيعات والمشتريات"
        Me.CK05.UseVisualStyleBackColor = True
        '
        'CK01X
        '
        Me.CK01X.AutoSize = True
        Me.CK01X.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CK01X.ForeColor = System.Drawing.Color.Black
        Me.CK01X.Location = New System.Drawing.Point(99, 55)
        Me.CK01X.Name = "CK01X"
        Me.CK01X.Size = New System.Drawing.Size(178, 22)
        Me.CK01X.TabIndex = 373
        Me.CK01X.Text = "شاشة الشحن الجملة"
        Me.CK01X.UseVisualStyleBackColor = True
        '
        'frmSetUPUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.CadetBlue
        Me.ClientSize = New System.Drawing.Size(739, 341)
        Me.Controls.Add(Me.CK01X)
        Me.Controls.Add(Me.CK05)
        Me.Controls.Add(Me.CK07)
        Me.Controls.Add(Me.CK06)
        Me.Controls.Add(Me.CK08)
        Me.Controls.Add(Me.CK09)
        Me.Controls.Add(Me.CK10)
        Me.Controls.Add(Me.CK04)
        Me.Controls.Add(Me.CK03)
        Me.Controls.Add(Me.CK02)
        Me.Controls.Add(Me.CK01)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.LstNames)
        Me.MaximizeBox = False
        Me.Name = "frmSetUPUsers"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "اعداد المستخدمين والصلاحيات"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LstNames As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents CK01 As System.Windows.Forms.CheckBox
    Friend WithEvents CK02 As System.Windows.Forms.CheckBox
    Friend WithEvents CK03 As System.Windows.Forms.CheckBox
    Friend WithEvents CK04 As System.Windows.Forms.CheckBox
    Friend WithEvents CK10 As System.Windows.Forms.CheckBox
    Friend WithEvents CK09 As System.Windows.Forms.CheckBox
    Friend WithEvents CK08 As System.Windows.Forms.CheckBox
    Friend WithEvents CK06 As System.Windows.Forms.CheckBox
    Friend WithEvents CK07 As System.Windows.Forms.CheckBox
    Friend WithEvents CK05 As System.Windows.Forms.CheckBox
    Friend WithEvents CK01X As System.Windows.Forms.CheckBox
End Class
