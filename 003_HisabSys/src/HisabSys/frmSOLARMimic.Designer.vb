Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSOLARMimic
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
        Me.lblAmtRemain = New System.Windows.Forms.Label()
        Me.txtSERIAL_NO1 = New System.Windows.Forms.TextBox()
        Me.lblProdSerialNo1 = New System.Windows.Forms.Label()
        Me.lblInstruct1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdSecret1 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.t5 = New System.Windows.Forms.TextBox()
        Me.t4 = New System.Windows.Forms.TextBox()
        Me.t3 = New System.Windows.Forms.TextBox()
        Me.t2 = New System.Windows.Forms.TextBox()
        Me.t1 = New System.Windows.Forms.TextBox()
        Me.t6 = New System.Windows.Forms.TextBox()
        Me.t7 = New System.Windows.Forms.TextBox()
        Me.picLOGO1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.cmdTrial1 = New HisabSys.Controls.xButton()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.LabelSp3 = New HisabSys.Controls.LabelSp()
        Me.cmdReg1 = New HisabSys.Controls.xButton()
        Me.Label1 = New HisabSys.Controls.Label()
        CType(Me.picLOGO1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAmtRemain
        '
        Me.lblAmtRemain.AutoSize = True
        Me.lblAmtRemain.BackColor = System.Drawing.Color.White
        Me.lblAmtRemain.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmtRemain.Location = New System.Drawing.Point(346, 51)
        Me.lblAmtRemain.Name = "lblAmtRemain"
        Me.lblAmtRemain.Size = New System.Drawing.Size(83, 18)
        Me.lblAmtRemain.TabIndex = 55
        Me.lblAmtRemain.Text = "remaining"
        '
        'txtSERIAL_NO1
        '
        Me.txtSERIAL_NO1.BackColor = System.Drawing.Color.White
        Me.txtSERIAL_NO1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSERIAL_NO1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSERIAL_NO1.ForeColor = System.Drawing.Color.Red
        Me.txtSERIAL_NO1.Location = New System.Drawing.Point(294, 148)
        Me.txtSERIAL_NO1.Name = "txtSERIAL_NO1"
        Me.txtSERIAL_NO1.ReadOnly = True
        Me.txtSERIAL_NO1.Size = New System.Drawing.Size(152, 19)
        Me.txtSERIAL_NO1.TabIndex = 54
        Me.txtSERIAL_NO1.Text = "Serial No"
        '
        'lblProdSerialNo1
        '
        Me.lblProdSerialNo1.AutoSize = True
        Me.lblProdSerialNo1.BackColor = System.Drawing.Color.White
        Me.lblProdSerialNo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblProdSerialNo1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdSerialNo1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblProdSerialNo1.Location = New System.Drawing.Point(144, 147)
        Me.lblProdSerialNo1.Name = "lblProdSerialNo1"
        Me.lblProdSerialNo1.Size = New System.Drawing.Size(136, 18)
        Me.lblProdSerialNo1.TabIndex = 53
        Me.lblProdSerialNo1.Text = "Product Serial #:"
        '
        'lblInstruct1
        '
        Me.lblInstruct1.BackColor = System.Drawing.Color.White
        Me.lblInstruct1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruct1.Location = New System.Drawing.Point(144, 86)
        Me.lblInstruct1.Name = "lblInstruct1"
        Me.lblInstruct1.Size = New System.Drawing.Size(507, 40)
        Me.lblInstruct1.TabIndex = 52
        Me.lblInstruct1.Text = "To continue demo without registering, click the button Continue trial."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(144, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(189, 18)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Total Remaining Day(s):"
        '
        'cmdSecret1
        '
        Me.cmdSecret1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.cmdSecret1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSecret1.Location = New System.Drawing.Point(705, 243)
        Me.cmdSecret1.Name = "cmdSecret1"
        Me.cmdSecret1.Size = New System.Drawing.Size(49, 26)
        Me.cmdSecret1.TabIndex = 66
        Me.cmdSecret1.Text = "Fillup"
        Me.cmdSecret1.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(554, 250)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 16)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "-"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(476, 250)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 16)
        Me.Label9.TabIndex = 64
        Me.Label9.Text = "-"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(399, 250)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 16)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "-"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(321, 249)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 16)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(56, 244)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 18)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "Registrantion key:"
        '
        't5
        '
        Me.t5.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t5.Location = New System.Drawing.Point(491, 243)
        Me.t5.MaxLength = 4
        Me.t5.Name = "t5"
        Me.t5.Size = New System.Drawing.Size(58, 26)
        Me.t5.TabIndex = 4
        '
        't4
        '
        Me.t4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t4.Location = New System.Drawing.Point(414, 243)
        Me.t4.MaxLength = 4
        Me.t4.Name = "t4"
        Me.t4.Size = New System.Drawing.Size(58, 26)
        Me.t4.TabIndex = 3
        '
        't3
        '
        Me.t3.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t3.Location = New System.Drawing.Point(337, 243)
        Me.t3.MaxLength = 4
        Me.t3.Name = "t3"
        Me.t3.Size = New System.Drawing.Size(58, 26)
        Me.t3.TabIndex = 2
        '
        't2
        '
        Me.t2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t2.Location = New System.Drawing.Point(261, 243)
        Me.t2.MaxLength = 4
        Me.t2.Name = "t2"
        Me.t2.Size = New System.Drawing.Size(58, 26)
        Me.t2.TabIndex = 1
        '
        't1
        '
        Me.t1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t1.Location = New System.Drawing.Point(189, 243)
        Me.t1.MaxLength = 6
        Me.t1.Name = "t1"
        Me.t1.Size = New System.Drawing.Size(66, 26)
        Me.t1.TabIndex = 0
        '
        't6
        '
        Me.t6.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t6.Location = New System.Drawing.Point(571, 243)
        Me.t6.MaxLength = 4
        Me.t6.Name = "t6"
        Me.t6.Size = New System.Drawing.Size(58, 26)
        Me.t6.TabIndex = 5
        '
        't7
        '
        Me.t7.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t7.Location = New System.Drawing.Point(635, 243)
        Me.t7.MaxLength = 6
        Me.t7.Name = "t7"
        Me.t7.Size = New System.Drawing.Size(66, 26)
        Me.t7.TabIndex = 6
        '
        'picLOGO1
        '
        Me.picLOGO1.BackColor = System.Drawing.Color.White
        Me.picLOGO1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picLOGO1.Location = New System.Drawing.Point(581, 375)
        Me.picLOGO1.Name = "picLOGO1"
        Me.picLOGO1.Size = New System.Drawing.Size(32, 36)
        Me.picLOGO1.TabIndex = 70
        Me.picLOGO1.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label4.Border.Color = System.Drawing.Color.Black
        Me.Label4.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.Label4.Border.Thick = 2
        Me.Label4.Corners.All = CType(24, UInteger)
        Me.Label4.Corners.LowerLeft = CType(24, UInteger)
        Me.Label4.Corners.LowerRight = CType(24, UInteger)
        Me.Label4.Corners.UpperLeft = CType(24, UInteger)
        Me.Label4.Corners.UpperRight = CType(24, UInteger)
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Location = New System.Drawing.Point(569, 365)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 55)
        Me.Label4.TabIndex = 71
        '
        'cmdTrial1
        '
        Me.cmdTrial1.BackColorOfGp = System.Drawing.Color.DeepSkyBlue
        Me.cmdTrial1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.cmdTrial1.ColorBoxColor = System.Drawing.Color.Empty
        Me.cmdTrial1.Corners.All = CType(2, UInteger)
        Me.cmdTrial1.Corners.LowerLeft = CType(2, UInteger)
        Me.cmdTrial1.Corners.LowerRight = CType(2, UInteger)
        Me.cmdTrial1.Corners.UpperLeft = CType(2, UInteger)
        Me.cmdTrial1.Corners.UpperRight = CType(2, UInteger)
        Me.cmdTrial1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.cmdTrial1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.cmdTrial1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdTrial1.ForeColor = System.Drawing.Color.White
        Me.cmdTrial1.Location = New System.Drawing.Point(187, 318)
        Me.cmdTrial1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTrial1.Name = "cmdTrial1"
        Me.cmdTrial1.Size = New System.Drawing.Size(116, 30)
        Me.cmdTrial1.TabIndex = 8
        Me.cmdTrial1.Text = "Continue trial"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(45, 388)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(723, 21)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "© Soldalix Systems (P) Ltd."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSp3
        '
        Me.LabelSp3.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp3.BackColor = System.Drawing.Color.White
        Me.LabelSp3.Location = New System.Drawing.Point(44, 194)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(721, 23)
        Me.LabelSp3.TabIndex = 47
        Me.LabelSp3.Text = " "
        '
        'cmdReg1
        '
        Me.cmdReg1.BackColorOfGp = System.Drawing.Color.Lime
        Me.cmdReg1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.cmdReg1.ColorBoxColor = System.Drawing.Color.Empty
        Me.cmdReg1.Corners.All = CType(2, UInteger)
        Me.cmdReg1.Corners.LowerLeft = CType(2, UInteger)
        Me.cmdReg1.Corners.LowerRight = CType(2, UInteger)
        Me.cmdReg1.Corners.UpperLeft = CType(2, UInteger)
        Me.cmdReg1.Corners.UpperRight = CType(2, UInteger)
        Me.cmdReg1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.cmdReg1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.cmdReg1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdReg1.ForeColor = System.Drawing.Color.White
        Me.cmdReg1.Location = New System.Drawing.Point(61, 318)
        Me.cmdReg1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReg1.Name = "cmdReg1"
        Me.cmdReg1.Size = New System.Drawing.Size(116, 30)
        Me.cmdReg1.TabIndex = 7
        Me.cmdReg1.Text = "Register"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label1.Corners.All = CType(10, UInteger)
        Me.Label1.Corners.LowerLeft = CType(10, UInteger)
        Me.Label1.Corners.LowerRight = CType(10, UInteger)
        Me.Label1.Corners.UpperLeft = CType(10, UInteger)
        Me.Label1.Corners.UpperRight = CType(10, UInteger)
        Me.Label1.FillColor.FillColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.Color.Firebrick
        Me.Label1.Location = New System.Drawing.Point(37, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(739, 365)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Key Generator"
        Me.Label1.TextOffset = New System.Drawing.Point(5, 1)
        '
        'frmSOLARMimic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightCyan
        Me.ClientSize = New System.Drawing.Size(814, 425)
        Me.ControlBox = False
        Me.Controls.Add(Me.picLOGO1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdTrial1)
        Me.Controls.Add(Me.t7)
        Me.Controls.Add(Me.t6)
        Me.Controls.Add(Me.cmdSecret1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.t5)
        Me.Controls.Add(Me.t4)
        Me.Controls.Add(Me.t3)
        Me.Controls.Add(Me.t2)
        Me.Controls.Add(Me.t1)
        Me.Controls.Add(Me.lblAmtRemain)
        Me.Controls.Add(Me.txtSERIAL_NO1)
        Me.Controls.Add(Me.lblProdSerialNo1)
        Me.Controls.Add(Me.lblInstruct1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelSp3)
        Me.Controls.Add(Me.cmdReg1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSOLARMimic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSOLARMimic"
        CType(Me.picLOGO1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp3 As HisabSys.Controls.LabelSp
    Friend WithEvents cmdReg1 As HisabSys.Controls.xButton
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents lblAmtRemain As System.Windows.Forms.Label
    Friend WithEvents txtSERIAL_NO1 As System.Windows.Forms.TextBox
    Friend WithEvents lblProdSerialNo1 As System.Windows.Forms.Label
    Friend WithEvents lblInstruct1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdSecret1 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents t5 As System.Windows.Forms.TextBox
    Friend WithEvents t4 As System.Windows.Forms.TextBox
    Friend WithEvents t3 As System.Windows.Forms.TextBox
    Friend WithEvents t2 As System.Windows.Forms.TextBox
    Friend WithEvents t1 As System.Windows.Forms.TextBox
    Friend WithEvents t6 As System.Windows.Forms.TextBox
    Friend WithEvents t7 As System.Windows.Forms.TextBox
    Friend WithEvents cmdTrial1 As HisabSys.Controls.xButton
    Friend WithEvents picLOGO1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As HisabSys.Controls.Label
End Class
End Namespace
