<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSumary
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSM = New System.Windows.Forms.TextBox()
        Me.btnSaveUsb = New System.Windows.Forms.Button()
        Me.txtWM = New System.Windows.Forms.TextBox()
        Me.txtTM = New System.Windows.Forms.TextBox()
        Me.txtTE = New System.Windows.Forms.TextBox()
        Me.txtWE = New System.Windows.Forms.TextBox()
        Me.txtSE = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTV = New System.Windows.Forms.TextBox()
        Me.txtWV = New System.Windows.Forms.TextBox()
        Me.txtSV = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTT = New System.Windows.Forms.TextBox()
        Me.txtWT = New System.Windows.Forms.TextBox()
        Me.txtST = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BDate = New System.Windows.Forms.DateTimePicker()
        Me.btnSheeft = New System.Windows.Forms.Button()
        Me.txtSheeft = New System.Windows.Forms.TextBox()
        Me.txtTM2 = New System.Windows.Forms.TextBox()
        Me.txtWM2 = New System.Windows.Forms.TextBox()
        Me.txtSM2 = New System.Windows.Forms.TextBox()
        Me.txtTV2 = New System.Windows.Forms.TextBox()
        Me.txtWV2 = New System.Windows.Forms.TextBox()
        Me.txtSV2 = New System.Windows.Forms.TextBox()
        Me.txtTE2 = New System.Windows.Forms.TextBox()
        Me.txtWE2 = New System.Windows.Forms.TextBox()
        Me.txtSE2 = New System.Windows.Forms.TextBox()
        Me.txtTT2 = New System.Windows.Forms.TextBox()
        Me.txtWT2 = New System.Windows.Forms.TextBox()
        Me.txtST2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTTB = New System.Windows.Forms.TextBox()
        Me.txtTVB = New System.Windows.Forms.TextBox()
        Me.txtTEB = New System.Windows.Forms.TextBox()
        Me.txtTMB = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(633, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "موبينيل"
        '
        'txtSM
        '
        Me.txtSM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtSM.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSM.Location = New System.Drawing.Point(490, 117)
        Me.txtSM.Name = "txtSM"
        Me.txtSM.ReadOnly = True
        Me.txtSM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSM.Size = New System.Drawing.Size(118, 33)
        Me.txtSM.TabIndex = 268
        Me.txtSM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSaveUsb
        '
        Me.btnSaveUsb.Location = New System.Drawing.Point(596, 12)
        Me.btnSaveUsb.Name = "btnSaveUsb"
        Me.btnSaveUsb.Size = New System.Drawing.Size(101, 45)
        Me.btnSaveUsb.TabIndex = 0
        Me.btnSaveUsb.Text = "بحث بالتاريخ"
        Me.btnSaveUsb.UseVisualStyleBackColor = True
        '
        'txtWM
        '
        Me.txtWM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtWM.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWM.Location = New System.Drawing.Point(353, 117)
        Me.txtWM.Name = "txtWM"
        Me.txtWM.ReadOnly = True
        Me.txtWM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWM.Size = New System.Drawing.Size(118, 33)
        Me.txtWM.TabIndex = 273
        Me.txtWM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTM
        '
        Me.txtTM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtTM.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTM.Location = New System.Drawing.Point(190, 117)
        Me.txtTM.Name = "txtTM"
        Me.txtTM.ReadOnly = True
        Me.txtTM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTM.Size = New System.Drawing.Size(118, 33)
        Me.txtTM.TabIndex = 274
        Me.txtTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTE
        '
        Me.txtTE.BackColor = System.Drawing.Color.Lime
        Me.txtTE.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTE.Location = New System.Drawing.Point(190, 298)
        Me.txtTE.Name = "txtTE"
        Me.txtTE.ReadOnly = True
        Me.txtTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTE.Size = New System.Drawing.Size(118, 33)
        Me.txtTE.TabIndex = 278
        Me.txtTE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWE
        '
        Me.txtWE.BackColor = System.Drawing.Color.Lime
        Me.txtWE.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWE.Location = New System.Drawing.Point(353, 298)
        Me.txtWE.Name = "txtWE"
        Me.txtWE.ReadOnly = True
        Me.txtWE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWE.Size = New System.Drawing.Size(118, 33)
        Me.txtWE.TabIndex = 277
        Me.txtWE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSE
        '
        Me.txtSE.BackColor = System.Drawing.Color.Lime
        Me.txtSE.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSE.Location = New System.Drawing.Point(490, 298)
        Me.txtSE.Name = "txtSE"
        Me.txtSE.ReadOnly = True
        Me.txtSE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSE.Size = New System.Drawing.Size(118, 33)
        Me.txtSE.TabIndex = 276
        Me.txtSE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(623, 227)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 29)
        Me.Label2.TabIndex = 275
        Me.Label2.Text = "فودافون"
        '
        'txtTV
        '
        Me.txtTV.BackColor = System.Drawing.Color.Red
        Me.txtTV.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTV.Location = New System.Drawing.Point(190, 209)
        Me.txtTV.Name = "txtTV"
        Me.txtTV.ReadOnly = True
        Me.txtTV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTV.Size = New System.Drawing.Size(118, 33)
        Me.txtTV.TabIndex = 282
        Me.txtTV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWV
        '
        Me.txtWV.BackColor = System.Drawing.Color.Red
        Me.txtWV.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWV.Location = New System.Drawing.Point(353, 209)
        Me.txtWV.Name = "txtWV"
        Me.txtWV.ReadOnly = True
        Me.txtWV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWV.Size = New System.Drawing.Size(118, 33)
        Me.txtWV.TabIndex = 281
        Me.txtWV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSV
        '
        Me.txtSV.BackColor = System.Drawing.Color.Red
        Me.txtSV.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSV.Location = New System.Drawing.Point(490, 209)
        Me.txtSV.Name = "txtSV"
        Me.txtSV.ReadOnly = True
        Me.txtSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSV.Size = New System.Drawing.Size(118, 33)
        Me.txtSV.TabIndex = 280
        Me.txtSV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Lime
        Me.Label3.Location = New System.Drawing.Point(631, 315)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 29)
        Me.Label3.TabIndex = 279
        Me.Label3.Text = "اتصالات"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(623, 412)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 29)
        Me.Label4.TabIndex = 286
        Me.Label4.Text = "اجمالى"
        '
        'txtTT
        '
        Me.txtTT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtTT.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTT.Location = New System.Drawing.Point(190, 396)
        Me.txtTT.Name = "txtTT"
        Me.txtTT.ReadOnly = True
        Me.txtTT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTT.Size = New System.Drawing.Size(118, 33)
        Me.txtTT.TabIndex = 285
        Me.txtTT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWT
        '
        Me.txtWT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtWT.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWT.Location = New System.Drawing.Point(353, 396)
        Me.txtWT.Name = "txtWT"
        Me.txtWT.ReadOnly = True
        Me.txtWT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWT.Size = New System.Drawing.Size(118, 33)
        Me.txtWT.TabIndex = 284
        Me.txtWT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtST
        '
        Me.txtST.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtST.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtST.Location = New System.Drawing.Point(490, 396)
        Me.txtST.Name = "txtST"
        Me.txtST.ReadOnly = True
        Me.txtST.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtST.Size = New System.Drawing.Size(118, 33)
        Me.txtST.TabIndex = 283
        Me.txtST.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(503, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 29)
        Me.Label5.TabIndex = 287
        Me.Label5.Text = "قطاعى"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(381, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 29)
        Me.Label6.TabIndex = 288
        Me.Label6.Text = "جملة"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(201, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 29)
        Me.Label7.TabIndex = 289
        Me.Label7.Text = "اجمالى"
        '
        'BDate
        '
        Me.BDate.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.BDate.Location = New System.Drawing.Point(384, 15)
        Me.BDate.Name = "BDate"
        Me.BDate.Size = New System.Drawing.Size(206, 33)
        Me.BDate.TabIndex = 444
        '
        'btnSheeft
        '
        Me.btnSheeft.Location = New System.Drawing.Point(214, 16)
        Me.btnSheeft.Name = "btnSheeft"
        Me.btnSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSheeft.Size = New System.Drawing.Size(105, 36)
        Me.btnSheeft.TabIndex = 500
        Me.btnSheeft.Text = "بحث بالشيفت"
        Me.btnSheeft.UseVisualStyleBackColor = True
        '
        'txtSheeft
        '
        Me.txtSheeft.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSheeft.Location = New System.Drawing.Point(103, 19)
        Me.txtSheeft.Name = "txtSheeft"
        Me.txtSheeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheeft.Size = New System.Drawing.Size(105, 33)
        Me.txtSheeft.TabIndex = 499
        Me.txtSheeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTM2
        '
        Me.txtTM2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtTM2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTM2.Location = New System.Drawing.Point(190, 156)
        Me.txtTM2.Name = "txtTM2"
        Me.txtTM2.ReadOnly = True
        Me.txtTM2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTM2.Size = New System.Drawing.Size(118, 33)
        Me.txtTM2.TabIndex = 503
        Me.txtTM2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWM2
        '
        Me.txtWM2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtWM2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWM2.Location = New System.Drawing.Point(353, 156)
        Me.txtWM2.Name = "txtWM2"
        Me.txtWM2.ReadOnly = True
        Me.txtWM2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWM2.Size = New System.Drawing.Size(118, 33)
        Me.txtWM2.TabIndex = 502
        Me.txtWM2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSM2
        '
        Me.txtSM2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtSM2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSM2.Location = New System.Drawing.Point(490, 156)
        Me.txtSM2.Name = "txtSM2"
        Me.txtSM2.ReadOnly = True
        Me.txtSM2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSM2.Size = New System.Drawing.Size(118, 33)
        Me.txtSM2.TabIndex = 501
        Me.txtSM2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTV2
        '
        Me.txtTV2.BackColor = System.Drawing.Color.Red
        Me.txtTV2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTV2.Location = New System.Drawing.Point(190, 248)
        Me.txtTV2.Name = "txtTV2"
        Me.txtTV2.ReadOnly = True
        Me.txtTV2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTV2.Size = New System.Drawing.Size(118, 33)
        Me.txtTV2.TabIndex = 506
        Me.txtTV2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWV2
        '
        Me.txtWV2.BackColor = System.Drawing.Color.Red
        Me.txtWV2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWV2.Location = New System.Drawing.Point(353, 248)
        Me.txtWV2.Name = "txtWV2"
        Me.txtWV2.ReadOnly = True
        Me.txtWV2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWV2.Size = New System.Drawing.Size(118, 33)
        Me.txtWV2.TabIndex = 505
        Me.txtWV2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSV2
        '
        Me.txtSV2.BackColor = System.Drawing.Color.Red
        Me.txtSV2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSV2.Location = New System.Drawing.Point(490, 248)
        Me.txtSV2.Name = "txtSV2"
        Me.txtSV2.ReadOnly = True
        Me.txtSV2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSV2.Size = New System.Drawing.Size(118, 33)
        Me.txtSV2.TabIndex = 504
        Me.txtSV2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTE2
        '
        Me.txtTE2.BackColor = System.Drawing.Color.Lime
        Me.txtTE2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTE2.Location = New System.Drawing.Point(190, 337)
        Me.txtTE2.Name = "txtTE2"
        Me.txtTE2.ReadOnly = True
        Me.txtTE2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTE2.Size = New System.Drawing.Size(118, 33)
        Me.txtTE2.TabIndex = 509
        Me.txtTE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWE2
        '
        Me.txtWE2.BackColor = System.Drawing.Color.Lime
        Me.txtWE2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWE2.Location = New System.Drawing.Point(353, 337)
        Me.txtWE2.Name = "txtWE2"
        Me.txtWE2.ReadOnly = True
        Me.txtWE2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWE2.Size = New System.Drawing.Size(118, 33)
        Me.txtWE2.TabIndex = 508
        Me.txtWE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSE2
        '
        Me.txtSE2.BackColor = System.Drawing.Color.Lime
        Me.txtSE2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSE2.Location = New System.Drawing.Point(490, 337)
        Me.txtSE2.Name = "txtSE2"
        Me.txtSE2.ReadOnly = True
        Me.txtSE2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSE2.Size = New System.Drawing.Size(118, 33)
        Me.txtSE2.TabIndex = 507
        Me.txtSE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTT2
        '
        Me.txtTT2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtTT2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTT2.Location = New System.Drawing.Point(190, 435)
        Me.txtTT2.Name = "txtTT2"
        Me.txtTT2.ReadOnly = True
        Me.txtTT2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTT2.Size = New System.Drawing.Size(118, 33)
        Me.txtTT2.TabIndex = 512
        Me.txtTT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWT2
        '
        Me.txtWT2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtWT2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWT2.Location = New System.Drawing.Point(353, 435)
        Me.txtWT2.Name = "txtWT2"
        Me.txtWT2.ReadOnly = True
        Me.txtWT2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWT2.Size = New System.Drawing.Size(118, 33)
        Me.txtWT2.TabIndex = 511
        Me.txtWT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtST2
        '
        Me.txtST2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtST2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtST2.Location = New System.Drawing.Point(490, 435)
        Me.txtST2.Name = "txtST2"
        Me.txtST2.ReadOnly = True
        Me.txtST2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtST2.Size = New System.Drawing.Size(118, 33)
        Me.txtST2.TabIndex = 510
        Me.txtST2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(33, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 29)
        Me.Label8.TabIndex = 517
        Me.Label8.Text = "مشتريات"
        '
        'txtTTB
        '
        Me.txtTTB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtTTB.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTTB.Location = New System.Drawing.Point(33, 414)
        Me.txtTTB.Name = "txtTTB"
        Me.txtTTB.ReadOnly = True
        Me.txtTTB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTTB.Size = New System.Drawing.Size(118, 33)
        Me.txtTTB.TabIndex = 516
        Me.txtTTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTVB
        '
        Me.txtTVB.BackColor = System.Drawing.Color.Red
        Me.txtTVB.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTVB.Location = New System.Drawing.Point(33, 227)
        Me.txtTVB.Name = "txtTVB"
        Me.txtTVB.ReadOnly = True
        Me.txtTVB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTVB.Size = New System.Drawing.Size(118, 33)
        Me.txtTVB.TabIndex = 515
        Me.txtTVB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTEB
        '
        Me.txtTEB.BackColor = System.Drawing.Color.Lime
        Me.txtTEB.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTEB.Location = New System.Drawing.Point(33, 316)
        Me.txtTEB.Name = "txtTEB"
        Me.txtTEB.ReadOnly = True
        Me.txtTEB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTEB.Size = New System.Drawing.Size(118, 33)
        Me.txtTEB.TabIndex = 514
        Me.txtTEB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTMB
        '
        Me.txtTMB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtTMB.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTMB.Location = New System.Drawing.Point(33, 135)
        Me.txtTMB.Name = "txtTMB"
        Me.txtTMB.ReadOnly = True
        Me.txtTMB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTMB.Size = New System.Drawing.Size(118, 33)
        Me.txtTMB.TabIndex = 513
        Me.txtTMB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmSumary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(747, 489)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTTB)
        Me.Controls.Add(Me.txtTVB)
        Me.Controls.Add(Me.txtTEB)
        Me.Controls.Add(Me.txtTMB)
        Me.Controls.Add(Me.txtTT2)
        Me.Controls.Add(Me.txtWT2)
        Me.Controls.Add(Me.txtST2)
        Me.Controls.Add(Me.txtTE2)
        Me.Controls.Add(Me.txtWE2)
        Me.Controls.Add(Me.txtSE2)
        Me.Controls.Add(Me.txtTV2)
        Me.Controls.Add(Me.txtWV2)
        Me.Controls.Add(Me.txtSV2)
        Me.Controls.Add(Me.txtTM2)
        Me.Controls.Add(Me.txtWM2)
        Me.Controls.Add(Me.txtSM2)
        Me.Controls.Add(Me.btnSheeft)
        Me.Controls.Add(Me.txtSheeft)
        Me.Controls.Add(Me.BDate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtTT)
        Me.Controls.Add(Me.txtWT)
        Me.Controls.Add(Me.txtST)
        Me.Controls.Add(Me.txtTV)
        Me.Controls.Add(Me.txtWV)
        Me.Controls.Add(Me.txtSV)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTE)
        Me.Controls.Add(Me.txtWE)
        Me.Controls.Add(Me.txtSE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTM)
        Me.Controls.Add(Me.txtWM)
        Me.Controls.Add(Me.txtSM)
        Me.Controls.Add(Me.btnSaveUsb)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSumary"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "مختصر عمليات اليوم"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSM As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveUsb As System.Windows.Forms.Button
    Friend WithEvents txtWM As System.Windows.Forms.TextBox
    Friend WithEvents txtTM As System.Windows.Forms.TextBox
    Friend WithEvents txtTE As System.Windows.Forms.TextBox
    Friend WithEvents txtWE As System.Windows.Forms.TextBox
    Friend WithEvents txtSE As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTV As System.Windows.Forms.TextBox
    Friend WithEvents txtWV As System.Windows.Forms.TextBox
    Friend WithEvents txtSV As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTT As System.Windows.Forms.TextBox
    Friend WithEvents txtWT As System.Windows.Forms.TextBox
    Friend WithEvents txtST As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSheeft As System.Windows.Forms.Button
    Friend WithEvents txtSheeft As System.Windows.Forms.TextBox
    Friend WithEvents txtTM2 As System.Windows.Forms.TextBox
    Friend WithEvents txtWM2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSM2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTV2 As System.Windows.Forms.TextBox
    Friend WithEvents txtWV2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSV2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTE2 As System.Windows.Forms.TextBox
    Friend WithEvents txtWE2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSE2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTT2 As System.Windows.Forms.TextBox
    Friend WithEvents txtWT2 As System.Windows.Forms.TextBox
    Friend WithEvents txtST2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTTB As System.Windows.Forms.TextBox
    Friend WithEvents txtTVB As System.Windows.Forms.TextBox
    Friend WithEvents txtTEB As System.Windows.Forms.TextBox
    Friend WithEvents txtTMB As System.Windows.Forms.TextBox
End Class
