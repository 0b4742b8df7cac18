Imports System.ComponentModel
Imports HisabSys.Controls

Namespace HisabSys
Partial Class frmWinReport
    Inherits HisabSys.oFormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ConditionColumn11 As HisabSys.DGV.ConditionColumn = New HisabSys.DGV.ConditionColumn()
        Dim ConditionalStyle11 As HisabSys.DGV.ConditionalStyle = New HisabSys.DGV.ConditionalStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel11 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter11 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat21 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat22 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat23 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat24 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ConditionColumn12 As HisabSys.DGV.ConditionColumn = New HisabSys.DGV.ConditionColumn()
        Dim ConditionalStyle12 As HisabSys.DGV.ConditionalStyle = New HisabSys.DGV.ConditionalStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel12 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter12 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat25 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat26 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat27 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat28 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWinReport))
        Me.Label1 = New HisabSys.Controls.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.TbControl1 = New HisabSys.Controls.TbControl()
        Me.TabConfig = New System.Windows.Forms.TabPage()
        Me.btnPreview = New HisabSys.Controls.xButton()
        Me.btnClip = New HisabSys.Controls.xButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCustomPage = New HisabSys.Controls.CButton()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.btnMorePage = New HisabSys.Controls.CButton()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.btnFont = New HisabSys.Controls.CButton()
        Me.btnAddTitleBar2BS = New System.Windows.Forms.Button()
        Me.btnBlankline_2 = New System.Windows.Forms.Button()
        Me.RadioButton4 = New HisabSys.Controls.RadioButton()
        Me.RadioButton3 = New HisabSys.Controls.RadioButton()
        Me.btnAddSumryBar2 = New System.Windows.Forms.Button()
        Me.DataGridView2 = New HisabSys.Controls.DataGridView()
        Me.DataGridViewTextBoxColumn1 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.DataGridViewTextBoxColumn2 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.DataGridViewComboBoxColumn1 = CType(New System.Windows.Forms.DataGridViewComboBoxColumn(), System.Windows.Forms.DataGridViewComboBoxColumn)
        Me.DataGridViewCheckBoxColumn1 = CType(New System.Windows.Forms.DataGridViewCheckBoxColumn(), System.Windows.Forms.DataGridViewCheckBoxColumn)
        Me.DataGridViewCheckBoxColumn2 = CType(New System.Windows.Forms.DataGridViewCheckBoxColumn(), System.Windows.Forms.DataGridViewCheckBoxColumn)
        Me.DataGridViewTextBoxColumn3 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.DataGridViewTextBoxColumn4 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.DataGridViewComboBoxColumn2 = CType(New System.Windows.Forms.DataGridViewComboBoxColumn(), System.Windows.Forms.DataGridViewComboBoxColumn)
        Me.txtNumCols_2 = New HisabSys.Controls.TxtBoxNum()
        Me.LabelSp20 = New HisabSys.Controls.LabelSp()
        Me.btnAddSumryBar1 = New System.Windows.Forms.Button()
        Me.LabelSp6 = New HisabSys.Controls.LabelSp()
        Me.btnBlankline = New System.Windows.Forms.Button()
        Me.RadioButton2 = New HisabSys.Controls.RadioButton()
        Me.RadioButton1 = New HisabSys.Controls.RadioButton()
        Me.btnAddImgTitleBar0 = New System.Windows.Forms.Button()
        Me.SetMargins = New HisabSys.Controls.ChkBox()
        Me.btnPgResetZero = New System.Windows.Forms.Button()
        Me.btnPgReset = New System.Windows.Forms.Button()
        Me.btnAddTitleBar2 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.Column1 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.Column2 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.Column3 = CType(New System.Windows.Forms.DataGridViewComboBoxColumn(), System.Windows.Forms.DataGridViewComboBoxColumn)
        Me.Column4 = CType(New System.Windows.Forms.DataGridViewCheckBoxColumn(), System.Windows.Forms.DataGridViewCheckBoxColumn)
        Me.Column5 = CType(New System.Windows.Forms.DataGridViewCheckBoxColumn(), System.Windows.Forms.DataGridViewCheckBoxColumn)
        Me.Column6 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.Column7 = CType(New System.Windows.Forms.DataGridViewTextBoxColumn(), System.Windows.Forms.DataGridViewTextBoxColumn)
        Me.Column8 = CType(New System.Windows.Forms.DataGridViewComboBoxColumn(), System.Windows.Forms.DataGridViewComboBoxColumn)
        Me.txtNumCols = New HisabSys.Controls.TxtBoxNum()
        Me.LabelSp35 = New HisabSys.Controls.LabelSp()
        Me.btnAddTitleBar1 = New System.Windows.Forms.Button()
        Me.LabelSp33 = New HisabSys.Controls.LabelSp()
        Me.FontTitle1 = New HisabSys.Controls.ChkBox()
        Me.FontNormal = New HisabSys.Controls.ChkBox()
        Me.LabelSp31 = New HisabSys.Controls.LabelSp()
        Me.CellBorderAssignH = New HisabSys.Controls.ChkBox()
        Me.BottomAlign = New HisabSys.Controls.ChkBox()
        Me.PageBreakShow = New HisabSys.Controls.ChkBox()
        Me.ClosePreviewAfterPrint = New HisabSys.Controls.ChkBox()
        Me.Landscape = New HisabSys.Controls.ChkBox()
        Me.LabelSp29 = New HisabSys.Controls.LabelSp()
        Me.TxtBox2 = New HisabSys.Controls.TxtBox()
        Me.LabelSp28 = New HisabSys.Controls.LabelSp()
        Me.TxtBoxNum5 = New HisabSys.Controls.TxtBoxNum()
        Me.TxtBoxNum4 = New HisabSys.Controls.TxtBoxNum()
        Me.TxtBoxNum3 = New HisabSys.Controls.TxtBoxNum()
        Me.TxtBoxNum2 = New HisabSys.Controls.TxtBoxNum()
        Me.LabelSp26 = New HisabSys.Controls.LabelSp()
        Me.LabelSp27 = New HisabSys.Controls.LabelSp()
        Me.LabelSp25 = New HisabSys.Controls.LabelSp()
        Me.LabelSp24 = New HisabSys.Controls.LabelSp()
        Me.LabelSp57 = New HisabSys.Controls.LabelSp()
        Me.chkFunction = New HisabSys.Controls.ChkBox()
        Me.LabelSp65 = New HisabSys.Controls.LabelSp()
        Me.Cbo1 = New HisabSys.Controls.Cbo()
        Me.SkipPage1 = New HisabSys.Controls.ChkBox()
        Me.LabelSp23 = New HisabSys.Controls.LabelSp()
        Me.LineNoShow = New HisabSys.Controls.ChkBox()
        Me.AutoPgNo = New HisabSys.Controls.ChkBox()
        Me.TxtBoxHint9 = New HisabSys.Controls.TxtBoxHint()
        Me.LabelSp67 = New HisabSys.Controls.LabelSp()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.btnCode2 = New HisabSys.Controls.CButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbControl1.SuspendLayout()
        Me.TabConfig.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(249, 23)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Report CodeProject [WinTable]"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(47, 61)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 52)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(29, 762)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1205, 21)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Product Name, v"
        '
        'Label3
        '
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 463)
        Me.Label3.Name = "Label3"
        Me.Label3.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label3.RotateAngle = -90
        Me.Label3.Size = New System.Drawing.Size(16, 317)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Copyright"
        '
        'TbControl1
        '
        Me.TbControl1.Controls.Add(Me.TabConfig)
        Me.TbControl1.HideTabs = True
        Me.TbControl1.HotTabBackColor = System.Drawing.Color.Plum
        Me.TbControl1.HotTrack = True
        Me.TbControl1.ItemSize = New System.Drawing.Size(200, 35)
        Me.TbControl1.Location = New System.Drawing.Point(29, 119)
        Me.TbControl1.Multiline = True
        Me.TbControl1.Name = "TbControl1"
        Me.TbControl1.SelectedIndex = 0
        Me.TbControl1.Size = New System.Drawing.Size(1186, 635)
        Me.TbControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TbControl1.TabBackColor = System.Drawing.Color.White
        Me.TbControl1.TabIndex = 106
        Me.TbControl1.TabSelectdForeColor = System.Drawing.Color.Empty
        '
        'TabConfig
        '
        Me.TabConfig.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TabConfig.Controls.Add(Me.btnPreview)
        Me.TabConfig.Controls.Add(Me.btnClip)
        Me.TabConfig.Controls.Add(Me.Panel1)
        Me.TabConfig.Controls.Add(Me.TxtBox1)
        Me.TabConfig.Controls.Add(Me.btnCode2)
        Me.TabConfig.Location = New System.Drawing.Point(0, 0)
        Me.TabConfig.Name = "TabConfig"
        Me.TabConfig.Size = New System.Drawing.Size(1186, 635)
        Me.TabConfig.TabIndex = 4
        Me.TabConfig.Text = "Windows Report Maker"
        '
        'btnPreview
        '
        Me.btnPreview.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnPreview.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnPreview.Border.ModeOn = False
        Me.btnPreview.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnPreview.Corners.All = CType(2, Short)
        Me.btnPreview.Corners.LowerLeft = CType(2, Short)
        Me.btnPreview.Corners.LowerRight = CType(2, Short)
        Me.btnPreview.Corners.UpperLeft = CType(2, Short)
        Me.btnPreview.Corners.UpperRight = CType(2, Short)
        Me.btnPreview.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPreview.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPreview.ForeColor = System.Drawing.Color.White
        Me.btnPreview.Location = New System.Drawing.Point(1036, 9)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(90, 25)
        Me.btnPreview.TabIndex = 288
        Me.btnPreview.Text = "Preview"
        '
        'btnClip
        '
        Me.btnClip.BackColor = System.Drawing.Color.Transparent
        Me.btnClip.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnClip.Border.BorderStyle = eBorderStyle.Custom
        Me.btnClip.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnClip.Corners.All = CType(2, Short)
        Me.btnClip.Corners.LowerLeft = CType(2, Short)
        Me.btnClip.Corners.LowerRight = CType(2, Short)
        Me.btnClip.Corners.UpperLeft = CType(2, Short)
        Me.btnClip.Corners.UpperRight = CType(2, Short)
        Me.btnClip.Enabled = False
        Me.btnClip.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnClip.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnClip.ForeColor = System.Drawing.Color.White
        Me.btnClip.Location = New System.Drawing.Point(1148, 9)
        Me.btnClip.Name = "btnClip"
        Me.btnClip.Shape = HisabSys.ZENVAREX.eShape.Ellipse
        Me.btnClip.Size = New System.Drawing.Size(27, 28)
        Me.btnClip.TabIndex = 286
        Me.btnClip.Text = "..."
        Me.btnClip.Tooltip.ModeOn = True
        Me.btnClip.Tooltip.Text = "Clip the generated code"
        Me.btnClip.TooltipOn = True
        Me.btnClip.TooltipText = "Clip the generated code"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.btnCustomPage)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnMorePage)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.btnFont)
        Me.Panel1.Controls.Add(Me.btnAddTitleBar2BS)
        Me.Panel1.Controls.Add(Me.btnBlankline_2)
        Me.Panel1.Controls.Add(Me.RadioButton4)
        Me.Panel1.Controls.Add(Me.RadioButton3)
        Me.Panel1.Controls.Add(Me.btnAddSumryBar2)
        Me.Panel1.Controls.Add(Me.DataGridView2)
        Me.Panel1.Controls.Add(Me.txtNumCols_2)
        Me.Panel1.Controls.Add(Me.LabelSp20)
        Me.Panel1.Controls.Add(Me.btnAddSumryBar1)
        Me.Panel1.Controls.Add(Me.LabelSp6)
        Me.Panel1.Controls.Add(Me.btnBlankline)
        Me.Panel1.Controls.Add(Me.RadioButton2)
        Me.Panel1.Controls.Add(Me.RadioButton1)
        Me.Panel1.Controls.Add(Me.btnAddImgTitleBar0)
        Me.Panel1.Controls.Add(Me.SetMargins)
        Me.Panel1.Controls.Add(Me.btnPgResetZero)
        Me.Panel1.Controls.Add(Me.btnPgReset)
        Me.Panel1.Controls.Add(Me.btnAddTitleBar2)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Controls.Add(Me.txtNumCols)
        Me.Panel1.Controls.Add(Me.LabelSp35)
        Me.Panel1.Controls.Add(Me.btnAddTitleBar1)
        Me.Panel1.Controls.Add(Me.LabelSp33)
        Me.Panel1.Controls.Add(Me.FontTitle1)
        Me.Panel1.Controls.Add(Me.FontNormal)
        Me.Panel1.Controls.Add(Me.LabelSp31)
        Me.Panel1.Controls.Add(Me.CellBorderAssignH)
        Me.Panel1.Controls.Add(Me.BottomAlign)
        Me.Panel1.Controls.Add(Me.PageBreakShow)
        Me.Panel1.Controls.Add(Me.ClosePreviewAfterPrint)
        Me.Panel1.Controls.Add(Me.Landscape)
        Me.Panel1.Controls.Add(Me.LabelSp29)
        Me.Panel1.Controls.Add(Me.TxtBox2)
        Me.Panel1.Controls.Add(Me.LabelSp28)
        Me.Panel1.Controls.Add(Me.TxtBoxNum5)
        Me.Panel1.Controls.Add(Me.TxtBoxNum4)
        Me.Panel1.Controls.Add(Me.TxtBoxNum3)
        Me.Panel1.Controls.Add(Me.TxtBoxNum2)
        Me.Panel1.Controls.Add(Me.LabelSp26)
        Me.Panel1.Controls.Add(Me.LabelSp27)
        Me.Panel1.Controls.Add(Me.LabelSp25)
        Me.Panel1.Controls.Add(Me.LabelSp24)
        Me.Panel1.Controls.Add(Me.LabelSp57)
        Me.Panel1.Controls.Add(Me.chkFunction)
        Me.Panel1.Controls.Add(Me.LabelSp65)
        Me.Panel1.Controls.Add(Me.Cbo1)
        Me.Panel1.Controls.Add(Me.SkipPage1)
        Me.Panel1.Controls.Add(Me.LabelSp23)
        Me.Panel1.Controls.Add(Me.LineNoShow)
        Me.Panel1.Controls.Add(Me.AutoPgNo)
        Me.Panel1.Controls.Add(Me.TxtBoxHint9)
        Me.Panel1.Controls.Add(Me.LabelSp67)
        Me.Panel1.Location = New System.Drawing.Point(10, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(400, 610)
        Me.Panel1.TabIndex = 285
        '
        'btnCustomPage
        '
        Me.btnCustomPage.BackColor = System.Drawing.Color.White
        Me.btnCustomPage.Border.BorderStyle = eBorderStyle.Custom
        Me.btnCustomPage.Border.Color = System.Drawing.Color.DimGray
        Me.btnCustomPage.Border.ModeOn = True
        Me.btnCustomPage.Corners.All = CType(0, Short)
        Me.btnCustomPage.Corners.LowerLeft = CType(0, Short)
        Me.btnCustomPage.Corners.LowerRight = CType(0, Short)
        Me.btnCustomPage.Corners.UpperLeft = CType(0, Short)
        Me.btnCustomPage.Corners.UpperRight = CType(0, Short)
        Me.btnCustomPage.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnCustomPage.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCustomPage.FillColor.FillColorA = System.Drawing.Color.PaleTurquoise
        Me.btnCustomPage.FillColor.FillColorB = System.Drawing.Color.DodgerBlue
        Me.btnCustomPage.FillColor.FillColorC = System.Drawing.Color.DeepSkyBlue
        Me.btnCustomPage.FillColor.FillType = eFillType.GradientLinear
        Me.btnCustomPage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomPage.ForeColor = System.Drawing.Color.White
        Me.btnCustomPage.ImageIndex = 0
        Me.btnCustomPage.IsClicked = False
        Me.btnCustomPage.Location = New System.Drawing.Point(291, 80)
        Me.btnCustomPage.Name = "btnCustomPage"
        Me.btnCustomPage.Size = New System.Drawing.Size(81, 23)
        Me.btnCustomPage.TabIndex = 335
        Me.btnCustomPage.Text = "Custom..."
        Me.btnCustomPage.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(367, 371)
        Me.Label5.Name = "Label5"
        Me.Label5.RotateAngle = 90
        Me.Label5.Size = New System.Drawing.Size(13, 72)
        Me.Label5.TabIndex = 334
        Me.Label5.Text = "F4 - Edit font list"
        '
        'btnMorePage
        '
        Me.btnMorePage.BackColor = System.Drawing.Color.White
        Me.btnMorePage.Border.BorderStyle = eBorderStyle.Custom
        Me.btnMorePage.Border.Color = System.Drawing.Color.DimGray
        Me.btnMorePage.Border.ModeOn = True
        Me.btnMorePage.Corners.All = CType(0, Short)
        Me.btnMorePage.Corners.LowerLeft = CType(0, Short)
        Me.btnMorePage.Corners.LowerRight = CType(0, Short)
        Me.btnMorePage.Corners.UpperLeft = CType(0, Short)
        Me.btnMorePage.Corners.UpperRight = CType(0, Short)
        Me.btnMorePage.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnMorePage.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnMorePage.FillColor.FillColorA = System.Drawing.Color.Turquoise
        Me.btnMorePage.FillColor.FillColorB = System.Drawing.Color.LightSeaGreen
        Me.btnMorePage.FillColor.FillColorC = System.Drawing.Color.Teal
        Me.btnMorePage.FillColor.FillType = eFillType.GradientLinear
        Me.btnMorePage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMorePage.ForeColor = System.Drawing.Color.White
        Me.btnMorePage.ImageIndex = 0
        Me.btnMorePage.IsClicked = False
        Me.btnMorePage.Location = New System.Drawing.Point(216, 80)
        Me.btnMorePage.Name = "btnMorePage"
        Me.btnMorePage.Size = New System.Drawing.Size(57, 23)
        Me.btnMorePage.TabIndex = 332
        Me.btnMorePage.Text = "More..."
        Me.btnMorePage.UseVisualStyleBackColor = False
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 14
        Me.ListBox1.Location = New System.Drawing.Point(246, 372)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(120, 60)
        Me.ListBox1.TabIndex = 331
        '
        'btnFont
        '
        Me.btnFont.BackColor = System.Drawing.Color.White
        Me.btnFont.Border.BorderStyle = eBorderStyle.Custom
        Me.btnFont.Border.Color = System.Drawing.Color.DimGray
        Me.btnFont.Border.ModeOn = True
        Me.btnFont.Corners.All = CType(0, Short)
        Me.btnFont.Corners.LowerLeft = CType(0, Short)
        Me.btnFont.Corners.LowerRight = CType(0, Short)
        Me.btnFont.Corners.UpperLeft = CType(0, Short)
        Me.btnFont.Corners.UpperRight = CType(0, Short)
        Me.btnFont.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnFont.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFont.FillColor.FillColorA = System.Drawing.Color.Turquoise
        Me.btnFont.FillColor.FillColorB = System.Drawing.Color.LightSeaGreen
        Me.btnFont.FillColor.FillColorC = System.Drawing.Color.Teal
        Me.btnFont.FillColor.FillType = eFillType.GradientLinear
        Me.btnFont.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFont.ForeColor = System.Drawing.Color.White
        Me.btnFont.ImageIndex = 0
        Me.btnFont.IsClicked = False
        Me.btnFont.Location = New System.Drawing.Point(172, 372)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(70, 23)
        Me.btnFont.TabIndex = 287
        Me.btnFont.Text = "Add Font..."
        Me.btnFont.UseVisualStyleBackColor = False
        '
        'btnAddTitleBar2BS
        '
        Me.btnAddTitleBar2BS.Location = New System.Drawing.Point(140, 481)
        Me.btnAddTitleBar2BS.Name = "btnAddTitleBar2BS"
        Me.btnAddTitleBar2BS.Size = New System.Drawing.Size(89, 23)
        Me.btnAddTitleBar2BS.TabIndex = 329
        Me.btnAddTitleBar2BS.Text = "Add with bs"
        Me.btnAddTitleBar2BS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTitleBar2BS.UseVisualStyleBackColor = True
        '
        'btnBlankline_2
        '
        Me.btnBlankline_2.ForeColor = System.Drawing.Color.DarkOrchid
        Me.btnBlankline_2.Location = New System.Drawing.Point(124, 713)
        Me.btnBlankline_2.Name = "btnBlankline_2"
        Me.btnBlankline_2.Size = New System.Drawing.Size(112, 23)
        Me.btnBlankline_2.TabIndex = 328
        Me.btnBlankline_2.Text = "Blank line"
        Me.btnBlankline_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBlankline_2.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.DisabledColors.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RadioButton4.Enabled = False
        Me.RadioButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(312, 741)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton4.TabIndex = 327
        Me.RadioButton4.Text = "Column"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.DisabledColors.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RadioButton3.DisabledColors.ForeColor = System.Drawing.Color.DarkOrchid
        Me.RadioButton3.Enabled = False
        Me.RadioButton3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(312, 717)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(53, 17)
        Me.RadioButton3.TabIndex = 326
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Single"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'btnAddSumryBar2
        '
        Me.btnAddSumryBar2.Location = New System.Drawing.Point(25, 738)
        Me.btnAddSumryBar2.Name = "btnAddSumryBar2"
        Me.btnAddSumryBar2.Size = New System.Drawing.Size(91, 23)
        Me.btnAddSumryBar2.TabIndex = 325
        Me.btnAddSumryBar2.Text = "Add bar for"
        Me.btnAddSumryBar2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddSumryBar2.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2._RayDefaultState = False
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView2.ColHeades.ApplyCustom = True
        Me.DataGridView2.ColHeades.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColHeades.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView2.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView2.ColHeades.HeadersHeight = 23
        Me.DataGridView2.ColHeades.HeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView2.ColImagesArray = Nothing
        Me.DataGridView2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView2.ColumnHeadersHeight = 23
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewComboBoxColumn1, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewComboBoxColumn2})
        ConditionalStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        ConditionalStyle11.BackColorApply = eDGVCondApply.Row
        ConditionalStyle11.Condition = "OddNumber"
        ConditionalStyle11.ConditionOperator = eDGVCondOperator.IsOddNumber
        ConditionalStyle11.ForeColor = System.Drawing.Color.Empty
        ConditionColumn11.Conditions.Add(ConditionalStyle11)
        ConditionColumn11.FieldName = "Column1"
        ConditionColumn11.NullStyle.BackColor = System.Drawing.Color.Empty
        ConditionColumn11.NullStyle.Condition = Nothing
        ConditionColumn11.NullStyle.ForeColor = System.Drawing.Color.Empty
        Me.DataGridView2.ColumnsCondition.Add(ConditionColumn11)
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel11.BooleanFieldToFullRow = False
        ToExcel11.PromptForCompletion = True
        ToExcel11.PromptForSaveFile = False
        ToExcel11.SubTitle = ""
        ToExcel11.Title = ""
        ToExcel11.TransitToFullRow = False
        Me.DataGridView2.ExcelOptions = ToExcel11
        Me.DataGridView2.Location = New System.Drawing.Point(9, 770)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        DGVPrinter11.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter11.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter11.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter11.DocName = Nothing
        DGVPrinter11.Footer = Nothing
        DGVPrinter11.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter11.FooterColor = System.Drawing.Color.Black
        DGVPrinter11.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat21.Alignment = System.Drawing.StringAlignment.Center
        StringFormat21.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat21.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat21.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat21.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter11.FooterFormat = StringFormat21
        DGVPrinter11.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter11.FooterSpacing = 0.0!
        DGVPrinter11.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter11.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter11.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter11.HeaderColorCustom = False
        DGVPrinter11.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter11.KeepRowsTogether = True
        DGVPrinter11.Owner = Nothing
        DGVPrinter11.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter11.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter11.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat22.Alignment = System.Drawing.StringAlignment.Far
        StringFormat22.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat22.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat22.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat22.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter11.PageNumberFormat = StringFormat22
        DGVPrinter11.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter11.PageNumberInHeader = False
        DGVPrinter11.PageNumberOnSeparateLine = False
        DGVPrinter11.PageNumbers = True
        DGVPrinter11.PageSeparator = " of "
        DGVPrinter11.PageText = "Page "
        DGVPrinter11.PartText = " - Part "
        DGVPrinter11.PorportionalColumns = False
        DGVPrinter11.PreviewDialog = Nothing
        DGVPrinter11.PreviewDialogIcon = Nothing
        DGVPrinter11.PreviewPages = ePreviewPages.OnePage
        DGVPrinter11.PreviewZoom = ePreviewZoom.z100
        DGVPrinter11.PrintColumnHeaders = Nothing
        DGVPrinter11.PrinterName = Nothing
        DGVPrinter11.PrintFooter = True
        DGVPrinter11.PrintHeader = True
        DGVPrinter11.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter11.PrintPreviewZoom = 1.0R
        DGVPrinter11.PrintRowHeaders = New System.Nullable(Of Boolean)(False)
        DGVPrinter11.PrintSummary = False
        DGVPrinter11.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter11.RowHeaderCellStyle = Nothing
        DGVPrinter11.RowHeight = DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter11.ShowTotalPageNumber = False
        DGVPrinter11.SkipColumns = ""
        DGVPrinter11.SubTitle = Nothing
        DGVPrinter11.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter11.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter11.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat23.Alignment = System.Drawing.StringAlignment.Center
        StringFormat23.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat23.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat23.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat23.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter11.SubTitleFormat = StringFormat23
        DGVPrinter11.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter11.SubTitleSpacing = 0.0!
        DGVPrinter11.SummryPanel = Nothing
        DGVPrinter11.TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter11.Title = Nothing
        DGVPrinter11.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter11.TitleColor = System.Drawing.Color.Black
        DGVPrinter11.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat24.Alignment = System.Drawing.StringAlignment.Center
        StringFormat24.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat24.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat24.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat24.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter11.TitleFormat = StringFormat24
        DGVPrinter11.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter11.TitleSpacing = 0.0!
        Me.DataGridView2.PrintOptions = DGVPrinter11
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView2.RowHeadersWidth = 36
        Me.DataGridView2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView2.RowHeades.HeadersWidth = 36
        Me.DataGridView2.RowHeades.HeightResizeable = False
        Me.DataGridView2.RowHeades.RowNumbersOn = True
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(366, 138)
        Me.DataGridView2.SumColumns = Nothing
        Me.DataGridView2.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView2.TabIndex = 324
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Width"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 45
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumn1.DisplayStyleForCurrentCellOnly = True
        Me.DataGridViewComboBoxColumn1.HeaderText = "Font"
        Me.DataGridViewComboBoxColumn1.Items.AddRange(New Object() {"fnt", FNT_TITLE})
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn1.Width = 55
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Image"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn1.Visible = False
        Me.DataGridViewCheckBoxColumn1.Width = 60
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Single"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.ReadOnly = True
        Me.DataGridViewCheckBoxColumn2.Visible = False
        Me.DataGridViewCheckBoxColumn2.Width = 50
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cols"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumn2.DisplayStyleForCurrentCellOnly = True
        Me.DataGridViewComboBoxColumn2.HeaderText = "Align"
        Me.DataGridViewComboBoxColumn2.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        Me.DataGridViewComboBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewComboBoxColumn2.Width = 62
        '
        'txtNumCols_2
        '
        Me.txtNumCols_2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNumCols_2.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtNumCols_2.EnterRange.CheckTyp = eRangeChkType.IgnoreMaximum
        Me.txtNumCols_2.EnterRange.Minimum = 2.0R
        Me.txtNumCols_2.EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
        Me.txtNumCols_2.Location = New System.Drawing.Point(196, 741)
        Me.txtNumCols_2.Name = "txtNumCols_2"
        Me.txtNumCols_2.Size = New System.Drawing.Size(39, 23)
        Me.txtNumCols_2.TabIndex = 323
        Me.txtNumCols_2.Text = "2"
        Me.txtNumCols_2.TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'LabelSp20
        '
        Me.LabelSp20.AutoSize = True
        Me.LabelSp20.ForeColor = System.Drawing.Color.DarkOrchid
        Me.LabelSp20.Location = New System.Drawing.Point(120, 743)
        Me.LabelSp20.Name = "LabelSp20"
        Me.LabelSp20.Size = New System.Drawing.Size(70, 16)
        Me.LabelSp20.TabIndex = 322
        Me.LabelSp20.Text = "No. of Cols"
        '
        'btnAddSumryBar1
        '
        Me.btnAddSumryBar1.ForeColor = System.Drawing.Color.DarkOrchid
        Me.btnAddSumryBar1.Location = New System.Drawing.Point(25, 713)
        Me.btnAddSumryBar1.Name = "btnAddSumryBar1"
        Me.btnAddSumryBar1.Size = New System.Drawing.Size(91, 23)
        Me.btnAddSumryBar1.TabIndex = 321
        Me.btnAddSumryBar1.Text = "Add bar for"
        Me.btnAddSumryBar1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddSumryBar1.UseVisualStyleBackColor = True
        '
        'LabelSp6
        '
        Me.LabelSp6.Appearance = eLabelTyp.Divider
        Me.LabelSp6.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp6.Location = New System.Drawing.Point(1, 691)
        Me.LabelSp6.Name = "LabelSp6"
        Me.LabelSp6.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp6.TabIndex = 320
        Me.LabelSp6.Text = "Summary Band"
        '
        'btnBlankline
        '
        Me.btnBlankline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBlankline.ForeColor = System.Drawing.Color.Green
        Me.btnBlankline.Location = New System.Drawing.Point(238, 456)
        Me.btnBlankline.Name = "btnBlankline"
        Me.btnBlankline.Size = New System.Drawing.Size(62, 23)
        Me.btnBlankline.TabIndex = 319
        Me.btnBlankline.Text = "Blank line"
        Me.btnBlankline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBlankline.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.DisabledColors.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RadioButton2.Enabled = False
        Me.RadioButton2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(312, 484)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton2.TabIndex = 318
        Me.RadioButton2.Text = "Column"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.DisabledColors.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RadioButton1.DisabledColors.ForeColor = System.Drawing.Color.Green
        Me.RadioButton1.Enabled = False
        Me.RadioButton1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(312, 460)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(53, 17)
        Me.RadioButton1.TabIndex = 317
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Single"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'btnAddImgTitleBar0
        '
        Me.btnAddImgTitleBar0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddImgTitleBar0.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.btnAddImgTitleBar0.Location = New System.Drawing.Point(25, 456)
        Me.btnAddImgTitleBar0.Name = "btnAddImgTitleBar0"
        Me.btnAddImgTitleBar0.Size = New System.Drawing.Size(111, 23)
        Me.btnAddImgTitleBar0.TabIndex = 316
        Me.btnAddImgTitleBar0.Text = "Add bar with Image"
        Me.btnAddImgTitleBar0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddImgTitleBar0.UseVisualStyleBackColor = True
        '
        'SetMargins
        '
        Me.SetMargins.BackColor = System.Drawing.Color.Transparent
        Me.SetMargins.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SetMargins.Checked = True
        Me.SetMargins.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SetMargins.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SetMargins.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SetMargins.Location = New System.Drawing.Point(275, 83)
        Me.SetMargins.Name = "SetMargins"
        Me.SetMargins.Size = New System.Drawing.Size(97, 20)
        Me.SetMargins.TabIndex = 315
        Me.SetMargins.Text = "SetMargins"
        Me.SetMargins.TextForNormal = "SetMargins"
        Me.SetMargins.UseVisualStyleBackColor = False
        Me.SetMargins.Visible = False
        '
        'btnPgResetZero
        '
        Me.btnPgResetZero.Location = New System.Drawing.Point(290, 107)
        Me.btnPgResetZero.Name = "btnPgResetZero"
        Me.btnPgResetZero.Size = New System.Drawing.Size(83, 23)
        Me.btnPgResetZero.TabIndex = 314
        Me.btnPgResetZero.Text = "Reset to 0"
        Me.btnPgResetZero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPgResetZero.UseVisualStyleBackColor = True
        '
        'btnPgReset
        '
        Me.btnPgReset.Location = New System.Drawing.Point(96, 107)
        Me.btnPgReset.Name = "btnPgReset"
        Me.btnPgReset.Size = New System.Drawing.Size(83, 23)
        Me.btnPgReset.TabIndex = 313
        Me.btnPgReset.Text = "Reset"
        Me.btnPgReset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPgReset.UseVisualStyleBackColor = True
        '
        'btnAddTitleBar2
        '
        Me.btnAddTitleBar2.Location = New System.Drawing.Point(25, 481)
        Me.btnAddTitleBar2.Name = "btnAddTitleBar2"
        Me.btnAddTitleBar2.Size = New System.Drawing.Size(111, 23)
        Me.btnAddTitleBar2.TabIndex = 312
        Me.btnAddTitleBar2.Text = "Add bar for"
        Me.btnAddTitleBar2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTitleBar2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColDisplayPreview = True
        Me.DataGridView1.ColHeades.ApplyCustom = True
        Me.DataGridView1.ColHeades.BackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColHeades.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColHeades.HeadersHeight = 21
        Me.DataGridView1.ColImagesArray = Nothing
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView1.ColumnHeadersHeight = 21
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
        ConditionalStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        ConditionalStyle12.BackColorApply = eDGVCondApply.Row
        ConditionalStyle12.Condition = "OddNumber"
        ConditionalStyle12.ConditionOperator = eDGVCondOperator.IsOddNumber
        ConditionalStyle12.ForeColor = System.Drawing.Color.Empty
        ConditionColumn12.Conditions.Add(ConditionalStyle12)
        ConditionColumn12.FieldName = "Column1"
        ConditionColumn12.NullStyle.BackColor = System.Drawing.Color.Empty
        ConditionColumn12.NullStyle.Condition = Nothing
        ConditionColumn12.NullStyle.ForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColumnsCondition.Add(ConditionColumn12)
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel12.BooleanFieldToFullRow = False
        ToExcel12.PromptForCompletion = True
        ToExcel12.PromptForSaveFile = False
        ToExcel12.SubTitle = ""
        ToExcel12.Title = ""
        ToExcel12.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel12
        Me.DataGridView1.Location = New System.Drawing.Point(9, 513)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter12.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter12.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter12.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter12.DocName = Nothing
        DGVPrinter12.Footer = Nothing
        DGVPrinter12.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter12.FooterColor = System.Drawing.Color.Black
        DGVPrinter12.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat25.Alignment = System.Drawing.StringAlignment.Center
        StringFormat25.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat25.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat25.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat25.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter12.FooterFormat = StringFormat25
        DGVPrinter12.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter12.FooterSpacing = 0.0!
        DGVPrinter12.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter12.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter12.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter12.HeaderColorCustom = False
        DGVPrinter12.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter12.KeepRowsTogether = True
        DGVPrinter12.Owner = Nothing
        DGVPrinter12.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter12.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter12.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat26.Alignment = System.Drawing.StringAlignment.Far
        StringFormat26.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat26.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat26.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat26.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter12.PageNumberFormat = StringFormat26
        DGVPrinter12.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter12.PageNumberInHeader = False
        DGVPrinter12.PageNumberOnSeparateLine = False
        DGVPrinter12.PageNumbers = True
        DGVPrinter12.PageSeparator = " of "
        DGVPrinter12.PageText = "Page "
        DGVPrinter12.PartText = " - Part "
        DGVPrinter12.PorportionalColumns = False
        DGVPrinter12.PreviewDialog = Nothing
        DGVPrinter12.PreviewDialogIcon = Nothing
        DGVPrinter12.PreviewPages = ePreviewPages.OnePage
        DGVPrinter12.PreviewZoom = ePreviewZoom.z100
        DGVPrinter12.PrintColumnHeaders = Nothing
        DGVPrinter12.PrinterName = Nothing
        DGVPrinter12.PrintFooter = True
        DGVPrinter12.PrintHeader = True
        DGVPrinter12.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter12.PrintPreviewZoom = 1.0R
        DGVPrinter12.PrintRowHeaders = New System.Nullable(Of Boolean)(False)
        DGVPrinter12.PrintSummary = False
        DGVPrinter12.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter12.RowHeaderCellStyle = Nothing
        DGVPrinter12.RowHeight = DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter12.ShowTotalPageNumber = False
        DGVPrinter12.SkipColumns = ""
        DGVPrinter12.SubTitle = Nothing
        DGVPrinter12.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter12.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter12.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat27.Alignment = System.Drawing.StringAlignment.Center
        StringFormat27.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat27.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat27.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat27.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter12.SubTitleFormat = StringFormat27
        DGVPrinter12.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter12.SubTitleSpacing = 0.0!
        DGVPrinter12.SummryPanel = Nothing
        DGVPrinter12.TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter12.Title = Nothing
        DGVPrinter12.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter12.TitleColor = System.Drawing.Color.Black
        DGVPrinter12.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat28.Alignment = System.Drawing.StringAlignment.Center
        StringFormat28.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat28.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat28.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat28.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter12.TitleFormat = StringFormat28
        DGVPrinter12.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter12.TitleSpacing = 0.0!
        Me.DataGridView1.PrintOptions = DGVPrinter12
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView1.RowHeadersWidth = 36
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowHeades.HeadersWidth = 36
        Me.DataGridView1.RowHeades.HeightResizeable = False
        Me.DataGridView1.RowHeades.RowNumbersOn = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(366, 138)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 311
        '
        'Column1
        '
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "Width"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 45
        '
        'Column3
        '
        Me.Column3.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column3.DisplayStyleForCurrentCellOnly = True
        Me.Column3.HeaderText = "Font"
        Me.Column3.Items.AddRange(New Object() {"fnt", FNT_TITLE})
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.Width = 55
        '
        'Column4
        '
        Me.Column4.HeaderText = "Image"
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column4.Visible = False
        Me.Column4.Width = 60
        '
        'Column5
        '
        Me.Column5.HeaderText = "Single"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        Me.Column5.Width = 50
        '
        'Column6
        '
        Me.Column6.HeaderText = "Cols"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'Column7
        '
        Me.Column7.HeaderText = "Text"
        Me.Column7.Name = "Column7"
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        Me.Column8.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column8.DisplayStyleForCurrentCellOnly = True
        Me.Column8.HeaderText = "Align"
        Me.Column8.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.Column8.Name = "Column8"
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column8.Width = 62
        '
        'txtNumCols
        '
        Me.txtNumCols.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNumCols.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtNumCols.EnterRange.CheckTyp = eRangeChkType.IgnoreMaximum
        Me.txtNumCols.EnterRange.Minimum = 2.0R
        Me.txtNumCols.EntryNumber.AllowNegative = False
        Me.txtNumCols.EntryValidity.ValidityTyp = eEntryValidity.Numbers
        Me.txtNumCols.Location = New System.Drawing.Point(262, 484)
        Me.txtNumCols.Name = "txtNumCols"
        Me.txtNumCols.Size = New System.Drawing.Size(37, 23)
        Me.txtNumCols.TabIndex = 309
        Me.txtNumCols.Text = "2"
        Me.txtNumCols.TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'LabelSp35
        '
        Me.LabelSp35.AutoSize = True
        Me.LabelSp35.ForeColor = System.Drawing.Color.Green
        Me.LabelSp35.Location = New System.Drawing.Point(189, 486)
        Me.LabelSp35.Name = "LabelSp35"
        Me.LabelSp35.Size = New System.Drawing.Size(70, 16)
        Me.LabelSp35.TabIndex = 308
        Me.LabelSp35.Text = "No. of Cols"
        '
        'btnAddTitleBar1
        '
        Me.btnAddTitleBar1.ForeColor = System.Drawing.Color.Green
        Me.btnAddTitleBar1.Location = New System.Drawing.Point(140, 456)
        Me.btnAddTitleBar1.Name = "btnAddTitleBar1"
        Me.btnAddTitleBar1.Size = New System.Drawing.Size(89, 23)
        Me.btnAddTitleBar1.TabIndex = 305
        Me.btnAddTitleBar1.Text = "Add bar for"
        Me.btnAddTitleBar1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTitleBar1.UseVisualStyleBackColor = True
        '
        'LabelSp33
        '
        Me.LabelSp33.Appearance = eLabelTyp.Divider
        Me.LabelSp33.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp33.Location = New System.Drawing.Point(1, 435)
        Me.LabelSp33.Name = "LabelSp33"
        Me.LabelSp33.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp33.TabIndex = 304
        Me.LabelSp33.Text = "Titles Band"
        '
        'FontTitle1
        '
        Me.FontTitle1.BackColor = System.Drawing.Color.Transparent
        Me.FontTitle1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FontTitle1.Checked = True
        Me.FontTitle1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FontTitle1.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.FontTitle1.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.FontTitle1.Location = New System.Drawing.Point(24, 395)
        Me.FontTitle1.Name = "FontTitle1"
        Me.FontTitle1.Size = New System.Drawing.Size(127, 20)
        Me.FontTitle1.TabIndex = 303
        Me.FontTitle1.Text = "Font (Title) Bold"
        Me.FontTitle1.TextForNormal = "Font (Title) Bold"
        Me.FontTitle1.UseVisualStyleBackColor = False
        '
        'FontNormal
        '
        Me.FontNormal.BackColor = System.Drawing.Color.Transparent
        Me.FontNormal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FontNormal.Checked = True
        Me.FontNormal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FontNormal.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.FontNormal.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.FontNormal.Enabled = False
        Me.FontNormal.Location = New System.Drawing.Point(25, 374)
        Me.FontNormal.Name = "FontNormal"
        Me.FontNormal.Size = New System.Drawing.Size(127, 20)
        Me.FontNormal.TabIndex = 302
        Me.FontNormal.Text = "Font (Normal)"
        Me.FontNormal.TextForNormal = "Font (Normal)"
        Me.FontNormal.UseVisualStyleBackColor = False
        '
        'LabelSp31
        '
        Me.LabelSp31.Appearance = eLabelTyp.Divider
        Me.LabelSp31.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp31.Location = New System.Drawing.Point(2, 351)
        Me.LabelSp31.Name = "LabelSp31"
        Me.LabelSp31.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp31.TabIndex = 301
        Me.LabelSp31.Text = "Fonts"
        '
        'CellBorderAssignH
        '
        Me.CellBorderAssignH.BackColor = System.Drawing.Color.Transparent
        Me.CellBorderAssignH.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CellBorderAssignH.Checked = True
        Me.CellBorderAssignH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CellBorderAssignH.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.CellBorderAssignH.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.CellBorderAssignH.Location = New System.Drawing.Point(218, 315)
        Me.CellBorderAssignH.Name = "CellBorderAssignH"
        Me.CellBorderAssignH.Size = New System.Drawing.Size(152, 20)
        Me.CellBorderAssignH.TabIndex = 300
        Me.CellBorderAssignH.Text = "CellBorderAssign H"
        Me.CellBorderAssignH.TextForNormal = "CellBorderAssign H"
        Me.CellBorderAssignH.UseVisualStyleBackColor = False
        '
        'BottomAlign
        '
        Me.BottomAlign.BackColor = System.Drawing.Color.Transparent
        Me.BottomAlign.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BottomAlign.Checked = True
        Me.BottomAlign.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BottomAlign.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.BottomAlign.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.BottomAlign.Location = New System.Drawing.Point(15, 315)
        Me.BottomAlign.Name = "BottomAlign"
        Me.BottomAlign.Size = New System.Drawing.Size(127, 20)
        Me.BottomAlign.TabIndex = 299
        Me.BottomAlign.Text = "BottomAlign"
        Me.BottomAlign.TextForNormal = "BottomAlign"
        Me.BottomAlign.UseVisualStyleBackColor = False
        '
        'PageBreakShow
        '
        Me.PageBreakShow.BackColor = System.Drawing.Color.Transparent
        Me.PageBreakShow.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PageBreakShow.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.PageBreakShow.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.PageBreakShow.Location = New System.Drawing.Point(218, 293)
        Me.PageBreakShow.Name = "PageBreakShow"
        Me.PageBreakShow.Size = New System.Drawing.Size(152, 20)
        Me.PageBreakShow.TabIndex = 298
        Me.PageBreakShow.Text = "PageBreakShow"
        Me.PageBreakShow.TextForNormal = "PageBreakShow"
        Me.PageBreakShow.UseVisualStyleBackColor = False
        '
        'ClosePreviewAfterPrint
        '
        Me.ClosePreviewAfterPrint.BackColor = System.Drawing.Color.Transparent
        Me.ClosePreviewAfterPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ClosePreviewAfterPrint.Checked = True
        Me.ClosePreviewAfterPrint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ClosePreviewAfterPrint.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ClosePreviewAfterPrint.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ClosePreviewAfterPrint.Location = New System.Drawing.Point(202, 235)
        Me.ClosePreviewAfterPrint.Name = "ClosePreviewAfterPrint"
        Me.ClosePreviewAfterPrint.Size = New System.Drawing.Size(170, 20)
        Me.ClosePreviewAfterPrint.TabIndex = 297
        Me.ClosePreviewAfterPrint.Text = "Close Preview After Print"
        Me.ClosePreviewAfterPrint.TextForNormal = "Close Preview After Print"
        Me.ClosePreviewAfterPrint.UseVisualStyleBackColor = False
        '
        'Landscape
        '
        Me.Landscape.BackColor = System.Drawing.Color.Transparent
        Me.Landscape.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Landscape.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.Landscape.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.Landscape.Location = New System.Drawing.Point(16, 235)
        Me.Landscape.Name = "Landscape"
        Me.Landscape.Size = New System.Drawing.Size(96, 20)
        Me.Landscape.TabIndex = 296
        Me.Landscape.Text = "Landscape"
        Me.Landscape.TextForNormal = "Landscape"
        Me.Landscape.UseVisualStyleBackColor = False
        '
        'LabelSp29
        '
        Me.LabelSp29.Appearance = eLabelTyp.Divider
        Me.LabelSp29.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp29.Location = New System.Drawing.Point(2, 270)
        Me.LabelSp29.Name = "LabelSp29"
        Me.LabelSp29.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp29.TabIndex = 295
        Me.LabelSp29.Text = "Design time helper"
        '
        'TxtBox2
        '
        Me.TxtBox2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox2.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBox2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox2.Location = New System.Drawing.Point(291, 189)
        Me.TxtBox2.Name = "TxtBox2"
        Me.TxtBox2.Size = New System.Drawing.Size(81, 23)
        Me.TxtBox2.TabIndex = 294
        Me.TxtBox2.Text = "Page :"
        '
        'LabelSp28
        '
        Me.LabelSp28.AutoSize = True
        Me.LabelSp28.Location = New System.Drawing.Point(209, 192)
        Me.LabelSp28.Name = "LabelSp28"
        Me.LabelSp28.Size = New System.Drawing.Size(72, 16)
        Me.LabelSp28.TabIndex = 293
        Me.LabelSp28.Text = "Page Prefix"
        '
        'TxtBoxNum5
        '
        Me.TxtBoxNum5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum5.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBoxNum5.EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
        Me.TxtBoxNum5.Location = New System.Drawing.Point(291, 157)
        Me.TxtBoxNum5.Name = "TxtBoxNum5"
        Me.TxtBoxNum5.Size = New System.Drawing.Size(81, 23)
        Me.TxtBoxNum5.TabIndex = 292
        '
        'TxtBoxNum4
        '
        Me.TxtBoxNum4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum4.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBoxNum4.EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
        Me.TxtBoxNum4.Location = New System.Drawing.Point(291, 131)
        Me.TxtBoxNum4.Name = "TxtBoxNum4"
        Me.TxtBoxNum4.Size = New System.Drawing.Size(81, 23)
        Me.TxtBoxNum4.TabIndex = 291
        '
        'TxtBoxNum3
        '
        Me.TxtBoxNum3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum3.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBoxNum3.EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
        Me.TxtBoxNum3.Location = New System.Drawing.Point(97, 157)
        Me.TxtBoxNum3.Name = "TxtBoxNum3"
        Me.TxtBoxNum3.Size = New System.Drawing.Size(81, 23)
        Me.TxtBoxNum3.TabIndex = 290
        '
        'TxtBoxNum2
        '
        Me.TxtBoxNum2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum2.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBoxNum2.EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
        Me.TxtBoxNum2.Location = New System.Drawing.Point(97, 131)
        Me.TxtBoxNum2.Name = "TxtBoxNum2"
        Me.TxtBoxNum2.Size = New System.Drawing.Size(81, 23)
        Me.TxtBoxNum2.TabIndex = 289
        '
        'LabelSp26
        '
        Me.LabelSp26.AutoSize = True
        Me.LabelSp26.Location = New System.Drawing.Point(192, 161)
        Me.LabelSp26.Name = "LabelSp26"
        Me.LabelSp26.Size = New System.Drawing.Size(91, 16)
        Me.LabelSp26.TabIndex = 288
        Me.LabelSp26.Text = "Bottom Margin"
        '
        'LabelSp27
        '
        Me.LabelSp27.AutoSize = True
        Me.LabelSp27.Location = New System.Drawing.Point(192, 133)
        Me.LabelSp27.Name = "LabelSp27"
        Me.LabelSp27.Size = New System.Drawing.Size(80, 16)
        Me.LabelSp27.TabIndex = 287
        Me.LabelSp27.Text = "Right Margin"
        '
        'LabelSp25
        '
        Me.LabelSp25.AutoSize = True
        Me.LabelSp25.Location = New System.Drawing.Point(16, 161)
        Me.LabelSp25.Name = "LabelSp25"
        Me.LabelSp25.Size = New System.Drawing.Size(73, 16)
        Me.LabelSp25.TabIndex = 286
        Me.LabelSp25.Text = "Top Margin"
        '
        'LabelSp24
        '
        Me.LabelSp24.AutoSize = True
        Me.LabelSp24.Location = New System.Drawing.Point(16, 133)
        Me.LabelSp24.Name = "LabelSp24"
        Me.LabelSp24.Size = New System.Drawing.Size(72, 16)
        Me.LabelSp24.TabIndex = 285
        Me.LabelSp24.Text = "Left Margin"
        '
        'LabelSp57
        '
        Me.LabelSp57.Appearance = eLabelTyp.Divider
        Me.LabelSp57.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp57.Location = New System.Drawing.Point(2, 2)
        Me.LabelSp57.Name = "LabelSp57"
        Me.LabelSp57.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp57.TabIndex = 116
        Me.LabelSp57.Text = "Report Name"
        '
        'chkFunction
        '
        Me.chkFunction.BackColor = System.Drawing.Color.Transparent
        Me.chkFunction.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFunction.Checked = True
        Me.chkFunction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFunction.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkFunction.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkFunction.Location = New System.Drawing.Point(262, 23)
        Me.chkFunction.Name = "chkFunction"
        Me.chkFunction.Size = New System.Drawing.Size(108, 20)
        Me.chkFunction.TabIndex = 284
        Me.chkFunction.Text = "Function"
        Me.chkFunction.TextForNormal = "Function"
        Me.chkFunction.UseVisualStyleBackColor = False
        '
        'LabelSp65
        '
        Me.LabelSp65.Appearance = eLabelTyp.Divider
        Me.LabelSp65.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp65.Location = New System.Drawing.Point(2, 55)
        Me.LabelSp65.Name = "LabelSp65"
        Me.LabelSp65.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp65.TabIndex = 125
        Me.LabelSp65.Text = "Page Settings"
        '
        'Cbo1
        '
        Me.Cbo1.DataFillProperty.Sql = Nothing
        Me.Cbo1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo1.FormattingEnabled = True
        Me.Cbo1.Location = New System.Drawing.Point(97, 80)
        Me.Cbo1.Name = "Cbo1"
        Me.Cbo1.Size = New System.Drawing.Size(114, 24)
        Me.Cbo1.TabIndex = 283
        '
        'SkipPage1
        '
        Me.SkipPage1.BackColor = System.Drawing.Color.Transparent
        Me.SkipPage1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SkipPage1.Checked = True
        Me.SkipPage1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SkipPage1.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SkipPage1.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SkipPage1.Location = New System.Drawing.Point(16, 210)
        Me.SkipPage1.Name = "SkipPage1"
        Me.SkipPage1.Size = New System.Drawing.Size(96, 20)
        Me.SkipPage1.TabIndex = 194
        Me.SkipPage1.Text = "SkipPage1"
        Me.SkipPage1.TextForNormal = "SkipPage1"
        Me.SkipPage1.UseVisualStyleBackColor = False
        '
        'LabelSp23
        '
        Me.LabelSp23.AutoSize = True
        Me.LabelSp23.Location = New System.Drawing.Point(16, 84)
        Me.LabelSp23.Name = "LabelSp23"
        Me.LabelSp23.Size = New System.Drawing.Size(41, 16)
        Me.LabelSp23.TabIndex = 282
        Me.LabelSp23.Text = "Paper"
        '
        'LineNoShow
        '
        Me.LineNoShow.BackColor = System.Drawing.Color.Transparent
        Me.LineNoShow.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LineNoShow.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.LineNoShow.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.LineNoShow.Location = New System.Drawing.Point(15, 293)
        Me.LineNoShow.Name = "LineNoShow"
        Me.LineNoShow.Size = New System.Drawing.Size(127, 20)
        Me.LineNoShow.TabIndex = 193
        Me.LineNoShow.Text = "LineNoShow"
        Me.LineNoShow.TextForNormal = "LineNoShow"
        Me.LineNoShow.UseVisualStyleBackColor = False
        '
        'AutoPgNo
        '
        Me.AutoPgNo.BackColor = System.Drawing.Color.Transparent
        Me.AutoPgNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AutoPgNo.Checked = True
        Me.AutoPgNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoPgNo.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.AutoPgNo.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.AutoPgNo.Location = New System.Drawing.Point(16, 189)
        Me.AutoPgNo.Name = "AutoPgNo"
        Me.AutoPgNo.Size = New System.Drawing.Size(96, 20)
        Me.AutoPgNo.TabIndex = 191
        Me.AutoPgNo.Text = "AutoPgNo"
        Me.AutoPgNo.TextForNormal = "AutoPgNo"
        Me.AutoPgNo.UseVisualStyleBackColor = False
        '
        'TxtBoxHint9
        '
        Me.TxtBoxHint9.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint9.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBoxHint9.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint9.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint9.EntryValidity.Required = True
        Me.TxtBoxHint9.HintDetails.HintText = "Your Project Name"
        Me.TxtBoxHint9.Location = New System.Drawing.Point(97, 23)
        Me.TxtBoxHint9.Name = "TxtBoxHint9"
        Me.TxtBoxHint9.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint9.TabIndex = 277
        Me.TxtBoxHint9.Text = "YourReport1"
        '
        'LabelSp67
        '
        Me.LabelSp67.AutoSize = True
        Me.LabelSp67.Location = New System.Drawing.Point(23, 914)
        Me.LabelSp67.Name = "LabelSp67"
        Me.LabelSp67.Size = New System.Drawing.Size(106, 16)
        Me.LabelSp67.TabIndex = 126
        Me.LabelSp67.Text = "Main Form Name"
        Me.LabelSp67.Visible = False
        '
        'TxtBox1
        '
        Me.TxtBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Location = New System.Drawing.Point(419, 41)
        Me.TxtBox1.Multiline = True
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.ReadOnly = True
        Me.TxtBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox1.Size = New System.Drawing.Size(754, 581)
        Me.TxtBox1.TabIndex = 275
        '
        'btnCode2
        '
        Me.btnCode2.BackColor = System.Drawing.Color.White
        Me.btnCode2.Border.BorderStyle = eBorderStyle.Custom
        Me.btnCode2.Border.Color = System.Drawing.Color.DimGray
        Me.btnCode2.Border.ModeOn = True
        Me.btnCode2.Corners.All = CType(0, Short)
        Me.btnCode2.Corners.LowerLeft = CType(0, Short)
        Me.btnCode2.Corners.LowerRight = CType(0, Short)
        Me.btnCode2.Corners.UpperLeft = CType(0, Short)
        Me.btnCode2.Corners.UpperRight = CType(0, Short)
        Me.btnCode2.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnCode2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCode2.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnCode2.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnCode2.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnCode2.FillColor.FillType = eFillType.GradientLinear
        Me.btnCode2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCode2.ForeColor = System.Drawing.Color.White
        Me.btnCode2.ImageIndex = 0
        Me.btnCode2.IsClicked = False
        Me.btnCode2.Location = New System.Drawing.Point(419, 13)
        Me.btnCode2.Name = "btnCode2"
        Me.btnCode2.Size = New System.Drawing.Size(82, 24)
        Me.btnCode2.TabIndex = 274
        Me.btnCode2.Text = "Create Code"
        Me.btnCode2.UseVisualStyleBackColor = False
        '
        'frmWinReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.ModeOn = True
        Me.ClientSize = New System.Drawing.Size(1244, 787)
        Me.Controls.Add(Me.TbControl1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.BoxRightOffset = New System.Drawing.Point(6, 0)
        Me.HisabForm.EscCloseSupport = True
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWinReport"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAppServer5"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.TbControl1, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbControl1.ResumeLayout(False)
        Me.TabConfig.ResumeLayout(False)
        Me.TabConfig.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
