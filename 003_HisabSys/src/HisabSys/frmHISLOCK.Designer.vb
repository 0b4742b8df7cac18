Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHISLOCK
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdGetText1 = New System.Windows.Forms.Button()
        Me.cmdSecret1 = New System.Windows.Forms.Button()
        Me.lblAmtRemain = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSERIAL_NO1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblProdSerialNo1 = New System.Windows.Forms.Label()
        Me.cmdTrial1 = New System.Windows.Forms.Button()
        Me.cmdReg1 = New System.Windows.Forms.Button()
        Me.t5 = New System.Windows.Forms.TextBox()
        Me.t4 = New System.Windows.Forms.TextBox()
        Me.t3 = New System.Windows.Forms.TextBox()
        Me.t2 = New System.Windows.Forms.TextBox()
        Me.t1 = New System.Windows.Forms.TextBox()
        Me.lblInstruct1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMsg1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picLOGO1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        CType(Me.picLOGO1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdGetText1
        '
        Me.cmdGetText1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.cmdGetText1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGetText1.Location = New System.Drawing.Point(417, 307)
        Me.cmdGetText1.Name = "cmdGetText1"
        Me.cmdGetText1.Size = New System.Drawing.Size(76, 23)
        Me.cmdGetText1.TabIndex = 43
        Me.cmdGetText1.Text = "Get Text"
        Me.cmdGetText1.UseVisualStyleBackColor = False
        '
        'cmdSecret1
        '
        Me.cmdSecret1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.cmdSecret1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSecret1.Location = New System.Drawing.Point(417, 270)
        Me.cmdSecret1.Name = "cmdSecret1"
        Me.cmdSecret1.Size = New System.Drawing.Size(76, 23)
        Me.cmdSecret1.TabIndex = 42
        Me.cmdSecret1.Text = "Fillup"
        Me.cmdSecret1.UseVisualStyleBackColor = False
        '
        'lblAmtRemain
        '
        Me.lblAmtRemain.AutoSize = True
        Me.lblAmtRemain.BackColor = System.Drawing.Color.Transparent
        Me.lblAmtRemain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmtRemain.Location = New System.Drawing.Point(175, 138)
        Me.lblAmtRemain.Name = "lblAmtRemain"
        Me.lblAmtRemain.Size = New System.Drawing.Size(61, 13)
        Me.lblAmtRemain.TabIndex = 41
        Me.lblAmtRemain.Text = "remaining"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(422, 241)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 16)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "-"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(351, 241)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 16)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "-"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(280, 241)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 16)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "-"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(209, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 16)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "-"
        '
        'txtSERIAL_NO1
        '
        Me.txtSERIAL_NO1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSERIAL_NO1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSERIAL_NO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSERIAL_NO1.ForeColor = System.Drawing.Color.Red
        Me.txtSERIAL_NO1.Location = New System.Drawing.Point(149, 213)
        Me.txtSERIAL_NO1.Name = "txtSERIAL_NO1"
        Me.txtSERIAL_NO1.ReadOnly = True
        Me.txtSERIAL_NO1.Size = New System.Drawing.Size(103, 13)
        Me.txtSERIAL_NO1.TabIndex = 36
        Me.txtSERIAL_NO1.Text = "Serial No"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(20, 243)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Registrantion key:"
        '
        'lblProdSerialNo1
        '
        Me.lblProdSerialNo1.AutoSize = True
        Me.lblProdSerialNo1.BackColor = System.Drawing.Color.Transparent
        Me.lblProdSerialNo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdSerialNo1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblProdSerialNo1.Location = New System.Drawing.Point(20, 212)
        Me.lblProdSerialNo1.Name = "lblProdSerialNo1"
        Me.lblProdSerialNo1.Size = New System.Drawing.Size(103, 13)
        Me.lblProdSerialNo1.TabIndex = 34
        Me.lblProdSerialNo1.Text = "Product Serial #:"
        '
        'cmdTrial1
        '
        Me.cmdTrial1.Location = New System.Drawing.Point(141, 307)
        Me.cmdTrial1.Name = "cmdTrial1"
        Me.cmdTrial1.Size = New System.Drawing.Size(131, 23)
        Me.cmdTrial1.TabIndex = 33
        Me.cmdTrial1.Text = "Continue trial"
        Me.cmdTrial1.UseVisualStyleBackColor = True
        '
        'cmdReg1
        '
        Me.cmdReg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReg1.Location = New System.Drawing.Point(6, 307)
        Me.cmdReg1.Name = "cmdReg1"
        Me.cmdReg1.Size = New System.Drawing.Size(131, 23)
        Me.cmdReg1.TabIndex = 32
        Me.cmdReg1.Text = "Register Software"
        Me.cmdReg1.UseVisualStyleBackColor = True
        '
        't5
        '
        Me.t5.Location = New System.Drawing.Point(434, 239)
        Me.t5.MaxLength = 5
        Me.t5.Name = "t5"
        Me.t5.Size = New System.Drawing.Size(58, 20)
        Me.t5.TabIndex = 31
        '
        't4
        '
        Me.t4.Location = New System.Drawing.Point(363, 239)
        Me.t4.MaxLength = 5
        Me.t4.Name = "t4"
        Me.t4.Size = New System.Drawing.Size(58, 20)
        Me.t4.TabIndex = 30
        '
        't3
        '
        Me.t3.Location = New System.Drawing.Point(292, 239)
        Me.t3.MaxLength = 5
        Me.t3.Name = "t3"
        Me.t3.Size = New System.Drawing.Size(58, 20)
        Me.t3.TabIndex = 29
        '
        't2
        '
        Me.t2.Location = New System.Drawing.Point(221, 239)
        Me.t2.MaxLength = 5
        Me.t2.Name = "t2"
        Me.t2.Size = New System.Drawing.Size(58, 20)
        Me.t2.TabIndex = 28
        '
        't1
        '
        Me.t1.Location = New System.Drawing.Point(150, 239)
        Me.t1.MaxLength = 5
        Me.t1.Name = "t1"
        Me.t1.Size = New System.Drawing.Size(58, 20)
        Me.t1.TabIndex = 27
        '
        'lblInstruct1
        '
        Me.lblInstruct1.BackColor = System.Drawing.Color.Transparent
        Me.lblInstruct1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruct1.Location = New System.Drawing.Point(20, 161)
        Me.lblInstruct1.Name = "lblInstruct1"
        Me.lblInstruct1.Size = New System.Drawing.Size(469, 40)
        Me.lblInstruct1.TabIndex = 26
        Me.lblInstruct1.Text = "Instruction"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 138)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Total Amount Remaining:"
        '
        'lblMsg1
        '
        Me.lblMsg1.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg1.Location = New System.Drawing.Point(20, 16)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.Size = New System.Drawing.Size(430, 96)
        Me.lblMsg1.TabIndex = 24
        Me.lblMsg1.Text = "Msg1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(7, 300)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(511, 2)
        Me.Panel1.TabIndex = 23
        '
        'picLOGO1
        '
        Me.picLOGO1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picLOGO1.Location = New System.Drawing.Point(458, 25)
        Me.picLOGO1.Name = "picLOGO1"
        Me.picLOGO1.Size = New System.Drawing.Size(32, 36)
        Me.picLOGO1.TabIndex = 44
        Me.picLOGO1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Border.BorderStyle = eBorderStyle.Custom
        Me.Label3.Border.Color = System.Drawing.Color.Black
        Me.Label3.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.Label3.Border.Thick = 2
        Me.Label3.Corners.All = CType(24, Short)
        Me.Label3.Corners.LowerLeft = CType(24, Short)
        Me.Label3.Corners.LowerRight = CType(24, Short)
        Me.Label3.Corners.UpperLeft = CType(24, Short)
        Me.Label3.Corners.UpperRight = CType(24, Short)
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Location = New System.Drawing.Point(446, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 55)
        Me.Label3.TabIndex = 46
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(414, 336)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'frmHISLOCK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(524, 356)
        Me.ControlBox = False
        Me.Controls.Add(Me.picLOGO1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdGetText1)
        Me.Controls.Add(Me.cmdSecret1)
        Me.Controls.Add(Me.lblAmtRemain)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSERIAL_NO1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblProdSerialNo1)
        Me.Controls.Add(Me.cmdTrial1)
        Me.Controls.Add(Me.cmdReg1)
        Me.Controls.Add(Me.t5)
        Me.Controls.Add(Me.t4)
        Me.Controls.Add(Me.t3)
        Me.Controls.Add(Me.t2)
        Me.Controls.Add(Me.t1)
        Me.Controls.Add(Me.lblInstruct1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblMsg1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmHISLOCK"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmHISLOCK"
        CType(Me.picLOGO1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdGetText1 As System.Windows.Forms.Button
    Friend WithEvents cmdSecret1 As System.Windows.Forms.Button
    Friend WithEvents lblAmtRemain As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSERIAL_NO1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblProdSerialNo1 As System.Windows.Forms.Label
    Friend WithEvents cmdTrial1 As System.Windows.Forms.Button
    Friend WithEvents cmdReg1 As System.Windows.Forms.Button
    Friend WithEvents t5 As System.Windows.Forms.TextBox
    Friend WithEvents t4 As System.Windows.Forms.TextBox
    Friend WithEvents t3 As System.Windows.Forms.TextBox
    Friend WithEvents t2 As System.Windows.Forms.TextBox
    Friend WithEvents t1 As System.Windows.Forms.TextBox
    Friend WithEvents lblInstruct1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMsg1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picLOGO1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label3 As HisabSys.Controls.Label
End Class
End Namespace
