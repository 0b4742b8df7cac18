Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDGVPrintOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If fd1_v IsNot Nothing Then fd1_v.Dispose()
            If fd2_v IsNot Nothing Then fd2_v.Dispose()
            If cd1_v IsNot Nothing Then cd1_v.Dispose()
            If cd2_v IsNot Nothing Then cd2_v.Dispose()
            If fd3_v IsNot Nothing Then fd3_v.Dispose()
            If cd3_v IsNot Nothing Then cd3_v.Dispose()
            If cd4_v IsNot Nothing Then cd4_v.Dispose()
            If cd5_v IsNot Nothing Then cd5_v.Dispose()
            If fd4_v IsNot Nothing Then fd4_v.Dispose()
            If cd6_v IsNot Nothing Then cd6_v.Dispose()
        End If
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.ChkBox3 = New HisabSys.Controls.ChkBox
        Me.ChkBox2 = New HisabSys.Controls.ChkBox
        Me.ChkBox1 = New HisabSys.Controls.ChkBox
        Me.TbControl1 = New HisabSys.Controls.TbControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.ComboBox10 = New System.Windows.Forms.ComboBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TxtBoxNum5 = New HisabSys.Controls.TxtBoxNum
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtBoxNum4 = New HisabSys.Controls.TxtBoxNum
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtBoxNum3 = New HisabSys.Controls.TxtBoxNum
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtBoxNum2 = New HisabSys.Controls.TxtBoxNum
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.TxtBoxNum7 = New HisabSys.Controls.TxtBoxNum
        Me.LabelSp15 = New HisabSys.Controls.LabelSp
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.LabelSp16 = New HisabSys.Controls.LabelSp
        Me.btnFont4 = New System.Windows.Forms.Button
        Me.LabelSp17 = New HisabSys.Controls.LabelSp
        Me.LabelSp18 = New HisabSys.Controls.LabelSp
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.TxtBoxNum6 = New HisabSys.Controls.TxtBoxNum
        Me.LabelSp8 = New HisabSys.Controls.LabelSp
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.LabelSp6 = New HisabSys.Controls.LabelSp
        Me.btnFont2 = New System.Windows.Forms.Button
        Me.LabelSp4 = New HisabSys.Controls.LabelSp
        Me.LabelSp3 = New HisabSys.Controls.LabelSp
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TxtBoxNum1 = New HisabSys.Controls.TxtBoxNum
        Me.LabelSp7 = New HisabSys.Controls.LabelSp
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.LabelSp5 = New HisabSys.Controls.LabelSp
        Me.btnFont1 = New System.Windows.Forms.Button
        Me.LabelSp2 = New HisabSys.Controls.LabelSp
        Me.LabelSp1 = New HisabSys.Controls.LabelSp
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.LabelSp10 = New HisabSys.Controls.LabelSp
        Me.btnFont3 = New System.Windows.Forms.Button
        Me.LabelSp9 = New HisabSys.Controls.LabelSp
        Me.LabelSp11 = New HisabSys.Controls.LabelSp
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.LabelSp12 = New HisabSys.Controls.LabelSp
        Me.ChkBox8 = New HisabSys.Controls.ChkBox
        Me.ChkBox7 = New HisabSys.Controls.ChkBox
        Me.ChkBox6 = New HisabSys.Controls.ChkBox
        Me.ChkBox5 = New HisabSys.Controls.ChkBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.ChkBox11 = New HisabSys.Controls.ChkBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.ChkBox9 = New HisabSys.Controls.ChkBox
        Me.ChkBox10 = New HisabSys.Controls.ChkBox
        Me.ComboBox9 = New System.Windows.Forms.ComboBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.LabelSp13 = New HisabSys.Controls.LabelSp
        Me.Label26 = New System.Windows.Forms.Label
        Me.ChkBox4 = New HisabSys.Controls.ChkBox
        Me.LabelSp14 = New HisabSys.Controls.LabelSp
        Me.Label32 = New System.Windows.Forms.Label
        Me.chkPrintHeader = New HisabSys.Controls.ChkBox
        Me.btnReset = New System.Windows.Forms.Button
        Me.ChkBox12 = New HisabSys.Controls.ChkBox
        Me.TbControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(35, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Page formatting options"
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(789, 563)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(76, 26)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(885, 563)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 26)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 340)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Skip Columns:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(35, 376)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(214, 23)
        Me.TextBox1.TabIndex = 14
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(35, 360)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(206, 11)
        Me.Label21.TabIndex = 15
        Me.Label21.Text = "(Comma-separated list of column-index, e.g. 0,3)"
        '
        'ChkBox3
        '
        Me.ChkBox3.AutoSize = True
        Me.ChkBox3.Location = New System.Drawing.Point(35, 213)
        Me.ChkBox3.Name = "ChkBox3"
        Me.ChkBox3.Size = New System.Drawing.Size(146, 20)
        Me.ChkBox3.TabIndex = 10
        Me.ChkBox3.Text = "Keep Rows Together"
        Me.ChkBox3.TextForNormal = "Keep Rows Together"
        Me.ChkBox3.UseVisualStyleBackColor = True
        '
        'ChkBox2
        '
        Me.ChkBox2.AutoSize = True
        Me.ChkBox2.Location = New System.Drawing.Point(35, 125)
        Me.ChkBox2.Name = "ChkBox2"
        Me.ChkBox2.Size = New System.Drawing.Size(112, 20)
        Me.ChkBox2.TabIndex = 9
        Me.ChkBox2.Text = "Print Summary"
        Me.ChkBox2.TextForNormal = "Print Summary"
        Me.ChkBox2.UseVisualStyleBackColor = True
        '
        'ChkBox1
        '
        Me.ChkBox1.AutoSize = True
        Me.ChkBox1.Location = New System.Drawing.Point(35, 99)
        Me.ChkBox1.Name = "ChkBox1"
        Me.ChkBox1.Size = New System.Drawing.Size(94, 20)
        Me.ChkBox1.TabIndex = 8
        Me.ChkBox1.Text = "Print Footer"
        Me.ChkBox1.TextForNormal = "Print Footer"
        Me.ChkBox1.UseVisualStyleBackColor = True
        '
        'TbControl1
        '
        Me.TbControl1.Controls.Add(Me.TabPage1)
        Me.TbControl1.Controls.Add(Me.TabPage2)
        Me.TbControl1.Controls.Add(Me.TabPage3)
        Me.TbControl1.Controls.Add(Me.TabPage4)
        Me.TbControl1.Location = New System.Drawing.Point(268, 26)
        Me.TbControl1.Name = "TbControl1"
        Me.TbControl1.SelectedIndex = 0
        Me.TbControl1.Size = New System.Drawing.Size(695, 517)
        Me.TbControl1.TabBackColor = System.Drawing.Color.Empty
        Me.TbControl1.TabIndex = 5
        Me.TbControl1.TabSelectdForeColor = System.Drawing.Color.Empty
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox13)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(687, 488)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Page Setup"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.ComboBox11)
        Me.GroupBox13.Controls.Add(Me.Label39)
        Me.GroupBox13.Controls.Add(Me.ComboBox10)
        Me.GroupBox13.Controls.Add(Me.Label38)
        Me.GroupBox13.Location = New System.Drawing.Point(33, 298)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(630, 132)
        Me.GroupBox13.TabIndex = 19
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Preview"
        '
        'ComboBox11
        '
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Location = New System.Drawing.Point(126, 66)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox11.TabIndex = 45
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(22, 69)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(96, 16)
        Me.Label39.TabIndex = 44
        Me.Label39.Text = "Preview Pages:"
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(126, 36)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox10.TabIndex = 43
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(22, 39)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(94, 16)
        Me.Label38.TabIndex = 42
        Me.Label38.Text = "Preview Zoom:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.PictureBox2)
        Me.GroupBox4.Controls.Add(Me.PictureBox1)
        Me.GroupBox4.Location = New System.Drawing.Point(420, 36)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(246, 223)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Preview"
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(40, 59)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(167, 105)
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(62, 33)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(123, 157)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtBoxNum5)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TxtBoxNum4)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TxtBoxNum3)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.TxtBoxNum2)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(185, 159)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(213, 100)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Margins"
        '
        'TxtBoxNum5
        '
        Me.TxtBoxNum5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum5.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum5.EntryNumber.AllowNegative = False
        Me.TxtBoxNum5.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum5.Location = New System.Drawing.Point(160, 57)
        Me.TxtBoxNum5.Name = "TxtBoxNum5"
        Me.TxtBoxNum5.Size = New System.Drawing.Size(39, 23)
        Me.TxtBoxNum5.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxNum5.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(106, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 16)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Bottom:"
        '
        'TxtBoxNum4
        '
        Me.TxtBoxNum4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum4.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum4.EntryNumber.AllowNegative = False
        Me.TxtBoxNum4.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum4.Location = New System.Drawing.Point(51, 57)
        Me.TxtBoxNum4.Name = "TxtBoxNum4"
        Me.TxtBoxNum4.Size = New System.Drawing.Size(39, 23)
        Me.TxtBoxNum4.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxNum4.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 16)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Top:"
        '
        'TxtBoxNum3
        '
        Me.TxtBoxNum3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum3.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum3.EntryNumber.AllowNegative = False
        Me.TxtBoxNum3.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum3.Location = New System.Drawing.Point(160, 27)
        Me.TxtBoxNum3.Name = "TxtBoxNum3"
        Me.TxtBoxNum3.Size = New System.Drawing.Size(39, 23)
        Me.TxtBoxNum3.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxNum3.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(106, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 16)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Right:"
        '
        'TxtBoxNum2
        '
        Me.TxtBoxNum2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum2.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum2.EntryNumber.AllowNegative = False
        Me.TxtBoxNum2.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum2.Location = New System.Drawing.Point(51, 27)
        Me.TxtBoxNum2.Name = "TxtBoxNum2"
        Me.TxtBoxNum2.Size = New System.Drawing.Size(39, 23)
        Me.TxtBoxNum2.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxNum2.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Left:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Location = New System.Drawing.Point(33, 159)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(140, 100)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Orientation"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(35, 61)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(86, 20)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Landscape"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(35, 30)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(68, 20)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Portrait"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(33, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Paper"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(93, 62)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(258, 24)
        Me.ComboBox2.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Source:"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(93, 32)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(258, 24)
        Me.ComboBox1.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Size:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(687, 488)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Page Titles"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.TxtBoxNum7)
        Me.GroupBox8.Controls.Add(Me.LabelSp15)
        Me.GroupBox8.Controls.Add(Me.ComboBox8)
        Me.GroupBox8.Controls.Add(Me.LabelSp16)
        Me.GroupBox8.Controls.Add(Me.btnFont4)
        Me.GroupBox8.Controls.Add(Me.LabelSp17)
        Me.GroupBox8.Controls.Add(Me.LabelSp18)
        Me.GroupBox8.Controls.Add(Me.Label30)
        Me.GroupBox8.Controls.Add(Me.Label31)
        Me.GroupBox8.Controls.Add(Me.Label33)
        Me.GroupBox8.Controls.Add(Me.Label34)
        Me.GroupBox8.Controls.Add(Me.Label35)
        Me.GroupBox8.Controls.Add(Me.TextBox7)
        Me.GroupBox8.Controls.Add(Me.Label36)
        Me.GroupBox8.Location = New System.Drawing.Point(24, 332)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(638, 132)
        Me.GroupBox8.TabIndex = 18
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Footer"
        '
        'TxtBoxNum7
        '
        Me.TxtBoxNum7.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum7.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum7.EntryNumber.AllowNegative = False
        Me.TxtBoxNum7.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum7.Location = New System.Drawing.Point(576, 59)
        Me.TxtBoxNum7.Name = "TxtBoxNum7"
        Me.TxtBoxNum7.Size = New System.Drawing.Size(39, 23)
        Me.TxtBoxNum7.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxNum7.TabIndex = 28
        '
        'LabelSp15
        '
        Me.LabelSp15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp15.Location = New System.Drawing.Point(427, 87)
        Me.LabelSp15.Name = "LabelSp15"
        Me.LabelSp15.Size = New System.Drawing.Size(188, 21)
        Me.LabelSp15.TabIndex = 27
        Me.LabelSp15.Text = "LabelSp15"
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(86, 87)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox8.TabIndex = 25
        '
        'LabelSp16
        '
        Me.LabelSp16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp16.Location = New System.Drawing.Point(427, 58)
        Me.LabelSp16.Name = "LabelSp16"
        Me.LabelSp16.Size = New System.Drawing.Size(28, 26)
        Me.LabelSp16.TabIndex = 24
        '
        'btnFont4
        '
        Me.btnFont4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFont4.Location = New System.Drawing.Point(337, 60)
        Me.btnFont4.Name = "btnFont4"
        Me.btnFont4.Size = New System.Drawing.Size(28, 23)
        Me.btnFont4.TabIndex = 23
        Me.btnFont4.Text = "..."
        Me.btnFont4.UseVisualStyleBackColor = True
        '
        'LabelSp17
        '
        Me.LabelSp17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp17.Location = New System.Drawing.Point(86, 61)
        Me.LabelSp17.Name = "LabelSp17"
        Me.LabelSp17.Size = New System.Drawing.Size(250, 21)
        Me.LabelSp17.TabIndex = 22
        Me.LabelSp17.Text = "LabelSp17"
        '
        'LabelSp18
        '
        Me.LabelSp18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp18.Location = New System.Drawing.Point(371, 33)
        Me.LabelSp18.Name = "LabelSp18"
        Me.LabelSp18.Size = New System.Drawing.Size(244, 22)
        Me.LabelSp18.TabIndex = 21
        Me.LabelSp18.Text = "LabelSp18"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(516, 61)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(58, 16)
        Me.Label30.TabIndex = 20
        Me.Label30.Text = "Spacing:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(381, 90)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(43, 16)
        Me.Label31.TabIndex = 19
        Me.Label31.Text = "Flags:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(30, 91)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(41, 16)
        Me.Label33.TabIndex = 18
        Me.Label33.Text = "Align:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(381, 63)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(43, 16)
        Me.Label34.TabIndex = 17
        Me.Label34.Text = "Color:"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(30, 66)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(38, 16)
        Me.Label35.TabIndex = 16
        Me.Label35.Text = "Font:"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(86, 33)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(281, 23)
        Me.TextBox7.TabIndex = 15
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(30, 36)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(38, 16)
        Me.Label36.TabIndex = 14
        Me.Label36.Text = "Text:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TxtBoxNum6)
        Me.GroupBox6.Controls.Add(Me.LabelSp8)
        Me.GroupBox6.Controls.Add(Me.ComboBox4)
        Me.GroupBox6.Controls.Add(Me.LabelSp6)
        Me.GroupBox6.Controls.Add(Me.btnFont2)
        Me.GroupBox6.Controls.Add(Me.LabelSp4)
        Me.GroupBox6.Controls.Add(Me.LabelSp3)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.TextBox3)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Location = New System.Drawing.Point(24, 178)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(638, 128)
        Me.GroupBox6.TabIndex = 17
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Sub Title"
        '
        'TxtBoxNum6
        '
        Me.TxtBoxNum6.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum6.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum6.EntryNumber.AllowNegative = False
        Me.TxtBoxNum6.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum6.Location = New System.Drawing.Point(576, 57)
        Me.TxtBoxNum6.Name = "TxtBoxNum6"
        Me.TxtBoxNum6.Size = New System.Drawing.Size(39, 23)
        Me.TxtBoxNum6.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxNum6.TabIndex = 29
        '
        'LabelSp8
        '
        Me.LabelSp8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp8.Location = New System.Drawing.Point(427, 86)
        Me.LabelSp8.Name = "LabelSp8"
        Me.LabelSp8.Size = New System.Drawing.Size(188, 21)
        Me.LabelSp8.TabIndex = 28
        Me.LabelSp8.Text = "LabelSp8"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(86, 84)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox4.TabIndex = 26
        '
        'LabelSp6
        '
        Me.LabelSp6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp6.Location = New System.Drawing.Point(427, 57)
        Me.LabelSp6.Name = "LabelSp6"
        Me.LabelSp6.Size = New System.Drawing.Size(28, 26)
        Me.LabelSp6.TabIndex = 25
        '
        'btnFont2
        '
        Me.btnFont2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFont2.Location = New System.Drawing.Point(337, 58)
        Me.btnFont2.Name = "btnFont2"
        Me.btnFont2.Size = New System.Drawing.Size(28, 23)
        Me.btnFont2.TabIndex = 25
        Me.btnFont2.Text = "..."
        Me.btnFont2.UseVisualStyleBackColor = True
        '
        'LabelSp4
        '
        Me.LabelSp4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp4.Location = New System.Drawing.Point(86, 59)
        Me.LabelSp4.Name = "LabelSp4"
        Me.LabelSp4.Size = New System.Drawing.Size(250, 21)
        Me.LabelSp4.TabIndex = 24
        Me.LabelSp4.Text = "LabelSp4"
        '
        'LabelSp3
        '
        Me.LabelSp3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp3.Location = New System.Drawing.Point(86, 32)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(531, 22)
        Me.LabelSp3.TabIndex = 22
        Me.LabelSp3.Text = "LabelSp3"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(516, 59)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 16)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Spacing:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(381, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 16)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "Flags:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(30, 87)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 16)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Align:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(381, 63)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 16)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Color:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(30, 61)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 16)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Font:"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(136, 113)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(531, 23)
        Me.TextBox3.TabIndex = 15
        Me.TextBox3.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(30, 35)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 16)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "Title:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TxtBoxNum1)
        Me.GroupBox5.Controls.Add(Me.LabelSp7)
        Me.GroupBox5.Controls.Add(Me.ComboBox5)
        Me.GroupBox5.Controls.Add(Me.ComboBox3)
        Me.GroupBox5.Controls.Add(Me.LabelSp5)
        Me.GroupBox5.Controls.Add(Me.btnFont1)
        Me.GroupBox5.Controls.Add(Me.LabelSp2)
        Me.GroupBox5.Controls.Add(Me.LabelSp1)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.TextBox2)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Location = New System.Drawing.Point(27, 21)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(638, 126)
        Me.GroupBox5.TabIndex = 16
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Report Title"
        '
        'TxtBoxNum1
        '
        Me.TxtBoxNum1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum1.EntryNumber.AllowNegative = False
        Me.TxtBoxNum1.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum1.Location = New System.Drawing.Point(578, 56)
        Me.TxtBoxNum1.Name = "TxtBoxNum1"
        Me.TxtBoxNum1.Size = New System.Drawing.Size(39, 23)
        Me.TxtBoxNum1.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxNum1.TabIndex = 28
        '
        'LabelSp7
        '
        Me.LabelSp7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp7.Location = New System.Drawing.Point(429, 84)
        Me.LabelSp7.Name = "LabelSp7"
        Me.LabelSp7.Size = New System.Drawing.Size(188, 21)
        Me.LabelSp7.TabIndex = 27
        Me.LabelSp7.Text = "LabelSp7"
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(510, 7)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(166, 24)
        Me.ComboBox5.TabIndex = 26
        Me.ComboBox5.Visible = False
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(86, 81)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox3.TabIndex = 25
        '
        'LabelSp5
        '
        Me.LabelSp5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp5.Location = New System.Drawing.Point(429, 55)
        Me.LabelSp5.Name = "LabelSp5"
        Me.LabelSp5.Size = New System.Drawing.Size(28, 26)
        Me.LabelSp5.TabIndex = 24
        '
        'btnFont1
        '
        Me.btnFont1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFont1.Location = New System.Drawing.Point(337, 55)
        Me.btnFont1.Name = "btnFont1"
        Me.btnFont1.Size = New System.Drawing.Size(28, 23)
        Me.btnFont1.TabIndex = 23
        Me.btnFont1.Text = "..."
        Me.btnFont1.UseVisualStyleBackColor = True
        '
        'LabelSp2
        '
        Me.LabelSp2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp2.Location = New System.Drawing.Point(86, 56)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(250, 21)
        Me.LabelSp2.TabIndex = 22
        Me.LabelSp2.Text = "LabelSp2"
        '
        'LabelSp1
        '
        Me.LabelSp1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp1.Location = New System.Drawing.Point(86, 30)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(531, 22)
        Me.LabelSp1.TabIndex = 21
        Me.LabelSp1.Text = "LabelSp1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(516, 58)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 16)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Spacing:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(381, 86)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 16)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Flags:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(30, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 16)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Align:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(381, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 16)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Color:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(30, 61)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 16)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Font:"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(133, 108)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(531, 23)
        Me.TextBox2.TabIndex = 15
        Me.TextBox2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Title:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Controls.Add(Me.GroupBox9)
        Me.TabPage3.Controls.Add(Me.LabelSp12)
        Me.TabPage3.Controls.Add(Me.ChkBox8)
        Me.TabPage3.Controls.Add(Me.ChkBox7)
        Me.TabPage3.Controls.Add(Me.ChkBox6)
        Me.TabPage3.Controls.Add(Me.ChkBox5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(687, 488)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Page Numbering"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.ComboBox6)
        Me.GroupBox10.Controls.Add(Me.Label23)
        Me.GroupBox10.Controls.Add(Me.Label22)
        Me.GroupBox10.Controls.Add(Me.LabelSp10)
        Me.GroupBox10.Controls.Add(Me.btnFont3)
        Me.GroupBox10.Controls.Add(Me.LabelSp9)
        Me.GroupBox10.Controls.Add(Me.LabelSp11)
        Me.GroupBox10.Controls.Add(Me.Label25)
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Location = New System.Drawing.Point(22, 78)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(645, 93)
        Me.GroupBox10.TabIndex = 47
        Me.GroupBox10.TabStop = False
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(60, 54)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox6.TabIndex = 32
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 16)
        Me.Label23.TabIndex = 25
        Me.Label23.Text = "Font:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(352, 32)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(43, 16)
        Me.Label22.TabIndex = 26
        Me.Label22.Text = "Color:"
        '
        'LabelSp10
        '
        Me.LabelSp10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp10.Location = New System.Drawing.Point(60, 29)
        Me.LabelSp10.Name = "LabelSp10"
        Me.LabelSp10.Size = New System.Drawing.Size(250, 21)
        Me.LabelSp10.TabIndex = 27
        Me.LabelSp10.Text = "LabelSp10"
        '
        'btnFont3
        '
        Me.btnFont3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFont3.Location = New System.Drawing.Point(313, 27)
        Me.btnFont3.Name = "btnFont3"
        Me.btnFont3.Size = New System.Drawing.Size(28, 23)
        Me.btnFont3.TabIndex = 28
        Me.btnFont3.Text = "..."
        Me.btnFont3.UseVisualStyleBackColor = True
        '
        'LabelSp9
        '
        Me.LabelSp9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp9.Location = New System.Drawing.Point(401, 26)
        Me.LabelSp9.Name = "LabelSp9"
        Me.LabelSp9.Size = New System.Drawing.Size(28, 26)
        Me.LabelSp9.TabIndex = 29
        '
        'LabelSp11
        '
        Me.LabelSp11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp11.Location = New System.Drawing.Point(401, 56)
        Me.LabelSp11.Name = "LabelSp11"
        Me.LabelSp11.Size = New System.Drawing.Size(235, 21)
        Me.LabelSp11.TabIndex = 33
        Me.LabelSp11.Text = "LabelSp11"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 58)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 16)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "Align:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(352, 58)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(43, 16)
        Me.Label24.TabIndex = 31
        Me.Label24.Text = "Flags:"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.TextBox6)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Controls.Add(Me.TextBox5)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.Label28)
        Me.GroupBox9.Controls.Add(Me.TextBox4)
        Me.GroupBox9.Location = New System.Drawing.Point(380, 249)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(283, 118)
        Me.GroupBox9.TabIndex = 46
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Page Numbering Text"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(131, 77)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(105, 23)
        Me.TextBox6.TabIndex = 44
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(26, 53)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(102, 16)
        Me.Label27.TabIndex = 41
        Me.Label27.Text = "Page Separator:"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(131, 50)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(105, 23)
        Me.TextBox5.TabIndex = 42
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(26, 80)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(65, 16)
        Me.Label29.TabIndex = 43
        Me.Label29.Text = "Part Text:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(26, 26)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 16)
        Me.Label28.TabIndex = 39
        Me.Label28.Text = "Page Text:"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(131, 23)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(105, 23)
        Me.TextBox4.TabIndex = 40
        '
        'LabelSp12
        '
        Me.LabelSp12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp12.Location = New System.Drawing.Point(22, 53)
        Me.LabelSp12.Name = "LabelSp12"
        Me.LabelSp12.Size = New System.Drawing.Size(644, 21)
        Me.LabelSp12.TabIndex = 45
        Me.LabelSp12.Text = "LabelSp12"
        Me.LabelSp12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ChkBox8
        '
        Me.ChkBox8.AutoSize = True
        Me.ChkBox8.Location = New System.Drawing.Point(380, 219)
        Me.ChkBox8.Name = "ChkBox8"
        Me.ChkBox8.Size = New System.Drawing.Size(173, 20)
        Me.ChkBox8.TabIndex = 36
        Me.ChkBox8.Text = "Show Total Page Number"
        Me.ChkBox8.TextForNormal = "Show Total Page Number"
        Me.ChkBox8.UseVisualStyleBackColor = True
        '
        'ChkBox7
        '
        Me.ChkBox7.AutoSize = True
        Me.ChkBox7.Location = New System.Drawing.Point(31, 241)
        Me.ChkBox7.Name = "ChkBox7"
        Me.ChkBox7.Size = New System.Drawing.Size(203, 20)
        Me.ChkBox7.TabIndex = 35
        Me.ChkBox7.Text = "Page Number On SeparateLine"
        Me.ChkBox7.TextForNormal = "Page Number On SeparateLine"
        Me.ChkBox7.UseVisualStyleBackColor = True
        '
        'ChkBox6
        '
        Me.ChkBox6.AutoSize = True
        Me.ChkBox6.Location = New System.Drawing.Point(31, 216)
        Me.ChkBox6.Name = "ChkBox6"
        Me.ChkBox6.Size = New System.Drawing.Size(164, 20)
        Me.ChkBox6.TabIndex = 34
        Me.ChkBox6.Text = "Page Number In Header"
        Me.ChkBox6.TextForNormal = "Page Number In Header"
        Me.ChkBox6.UseVisualStyleBackColor = True
        '
        'ChkBox5
        '
        Me.ChkBox5.AutoSize = True
        Me.ChkBox5.Location = New System.Drawing.Point(22, 20)
        Me.ChkBox5.Name = "ChkBox5"
        Me.ChkBox5.Size = New System.Drawing.Size(110, 20)
        Me.ChkBox5.TabIndex = 12
        Me.ChkBox5.Text = "Page Numbers"
        Me.ChkBox5.TextForNormal = "Page Numbers"
        Me.ChkBox5.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox12)
        Me.TabPage4.Controls.Add(Me.GroupBox11)
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(687, 488)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Columns"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.ChkBox11)
        Me.GroupBox12.Controls.Add(Me.ComboBox7)
        Me.GroupBox12.Controls.Add(Me.Label43)
        Me.GroupBox12.Location = New System.Drawing.Point(24, 220)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(638, 79)
        Me.GroupBox12.TabIndex = 45
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Row"
        '
        'ChkBox11
        '
        Me.ChkBox11.AutoSize = True
        Me.ChkBox11.Location = New System.Drawing.Point(24, 36)
        Me.ChkBox11.Name = "ChkBox11"
        Me.ChkBox11.Size = New System.Drawing.Size(129, 20)
        Me.ChkBox11.TabIndex = 42
        Me.ChkBox11.Text = "Print RowHeaders"
        Me.ChkBox11.TextForNormal = "Print RowHeaders"
        Me.ChkBox11.UseVisualStyleBackColor = True
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(488, 33)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox7.TabIndex = 39
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(391, 37)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 16)
        Me.Label43.TabIndex = 38
        Me.Label43.Text = "Row Height:"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.ChkBox9)
        Me.GroupBox11.Controls.Add(Me.ChkBox10)
        Me.GroupBox11.Controls.Add(Me.ComboBox9)
        Me.GroupBox11.Controls.Add(Me.Label44)
        Me.GroupBox11.Location = New System.Drawing.Point(24, 128)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(638, 79)
        Me.GroupBox11.TabIndex = 44
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Column"
        '
        'ChkBox9
        '
        Me.ChkBox9.AutoSize = True
        Me.ChkBox9.Location = New System.Drawing.Point(194, 34)
        Me.ChkBox9.Name = "ChkBox9"
        Me.ChkBox9.Size = New System.Drawing.Size(149, 20)
        Me.ChkBox9.TabIndex = 37
        Me.ChkBox9.Text = "Porportional Columns"
        Me.ChkBox9.TextForNormal = "Porportional Columns"
        Me.ChkBox9.UseVisualStyleBackColor = True
        '
        'ChkBox10
        '
        Me.ChkBox10.AutoSize = True
        Me.ChkBox10.Location = New System.Drawing.Point(24, 34)
        Me.ChkBox10.Name = "ChkBox10"
        Me.ChkBox10.Size = New System.Drawing.Size(147, 20)
        Me.ChkBox10.TabIndex = 43
        Me.ChkBox10.Text = "Print ColumnHeaders"
        Me.ChkBox10.TextForNormal = "Print ColumnHeaders"
        Me.ChkBox10.UseVisualStyleBackColor = True
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(488, 32)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(127, 24)
        Me.ComboBox9.TabIndex = 41
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(391, 35)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(93, 16)
        Me.Label44.TabIndex = 40
        Me.Label44.Text = "Column Width:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Controls.Add(Me.LabelSp13)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.ChkBox4)
        Me.GroupBox7.Controls.Add(Me.LabelSp14)
        Me.GroupBox7.Controls.Add(Me.Label32)
        Me.GroupBox7.Location = New System.Drawing.Point(24, 17)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(638, 79)
        Me.GroupBox7.TabIndex = 17
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Column Header Color Custom"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(9, 18)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(148, 11)
        Me.Label37.TabIndex = 27
        Me.Label37.Text = "(Only for Windows DataGridView)"
        '
        'LabelSp13
        '
        Me.LabelSp13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp13.Location = New System.Drawing.Point(435, 36)
        Me.LabelSp13.Name = "LabelSp13"
        Me.LabelSp13.Size = New System.Drawing.Size(28, 26)
        Me.LabelSp13.TabIndex = 26
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(358, 41)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(69, 16)
        Me.Label26.TabIndex = 25
        Me.Label26.Text = "BackColor:"
        '
        'ChkBox4
        '
        Me.ChkBox4.AutoSize = True
        Me.ChkBox4.Location = New System.Drawing.Point(15, 40)
        Me.ChkBox4.Name = "ChkBox4"
        Me.ChkBox4.Size = New System.Drawing.Size(149, 20)
        Me.ChkBox4.TabIndex = 11
        Me.ChkBox4.Text = "Header Color Custom"
        Me.ChkBox4.TextForNormal = "Header Color Custom"
        Me.ChkBox4.UseVisualStyleBackColor = True
        '
        'LabelSp14
        '
        Me.LabelSp14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSp14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp14.Location = New System.Drawing.Point(305, 36)
        Me.LabelSp14.Name = "LabelSp14"
        Me.LabelSp14.Size = New System.Drawing.Size(28, 26)
        Me.LabelSp14.TabIndex = 24
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(228, 41)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(69, 16)
        Me.Label32.TabIndex = 17
        Me.Label32.Text = "ForeColor:"
        '
        'chkPrintHeader
        '
        Me.chkPrintHeader.AutoSize = True
        Me.chkPrintHeader.Location = New System.Drawing.Point(35, 73)
        Me.chkPrintHeader.Name = "chkPrintHeader"
        Me.chkPrintHeader.Size = New System.Drawing.Size(98, 20)
        Me.chkPrintHeader.TabIndex = 4
        Me.chkPrintHeader.Text = "Print Header"
        Me.chkPrintHeader.TextForNormal = "Print Header"
        Me.chkPrintHeader.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReset.Location = New System.Drawing.Point(38, 517)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(188, 23)
        Me.btnReset.TabIndex = 20
        Me.btnReset.Text = "Reset to default"
        Me.btnReset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'ChkBox12
        '
        Me.ChkBox12.AutoSize = True
        Me.ChkBox12.ForeColor = System.Drawing.Color.MediumVioletRed
        Me.ChkBox12.Location = New System.Drawing.Point(35, 187)
        Me.ChkBox12.Name = "ChkBox12"
        Me.ChkBox12.Size = New System.Drawing.Size(149, 20)
        Me.ChkBox12.TabIndex = 38
        Me.ChkBox12.Text = "Porportional Columns"
        Me.ChkBox12.TextForNormal = "Porportional Columns"
        Me.ChkBox12.UseVisualStyleBackColor = True
        '
        'frmDGVPrintOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 611)
        Me.Controls.Add(Me.ChkBox12)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ChkBox3)
        Me.Controls.Add(Me.ChkBox2)
        Me.Controls.Add(Me.ChkBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.TbControl1)
        Me.Controls.Add(Me.chkPrintHeader)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDGVPrintOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DataGridView Print Options"
        Me.TopMost = True
        Me.TbControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkPrintHeader As HisabSys.Controls.ChkBox
    Friend WithEvents TbControl1 As HisabSys.Controls.TbControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtBoxNum5 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtBoxNum4 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtBoxNum3 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtBoxNum2 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ChkBox1 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox2 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox3 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox4 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox5 As HisabSys.Controls.ChkBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp3 As HisabSys.Controls.LabelSp
    Friend WithEvents btnFont1 As System.Windows.Forms.Button
    Friend WithEvents btnFont2 As System.Windows.Forms.Button
    Friend WithEvents LabelSp4 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp5 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp6 As HisabSys.Controls.LabelSp
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSp7 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp2 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp8 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtBoxNum6 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtBoxNum1 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LabelSp9 As HisabSys.Controls.LabelSp
    Friend WithEvents btnFont3 As System.Windows.Forms.Button
    Friend WithEvents LabelSp10 As HisabSys.Controls.LabelSp
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LabelSp11 As HisabSys.Controls.LabelSp
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ChkBox6 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox7 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox8 As HisabSys.Controls.ChkBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LabelSp12 As HisabSys.Controls.LabelSp
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSp14 As HisabSys.Controls.LabelSp
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents LabelSp13 As HisabSys.Controls.LabelSp
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtBoxNum7 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp15 As HisabSys.Controls.LabelSp
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSp16 As HisabSys.Controls.LabelSp
    Friend WithEvents btnFont4 As System.Windows.Forms.Button
    Friend WithEvents LabelSp17 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp18 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkBox9 As HisabSys.Controls.ChkBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ChkBox11 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox10 As HisabSys.Controls.ChkBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents ChkBox12 As HisabSys.Controls.ChkBox
End Class
End Namespace
