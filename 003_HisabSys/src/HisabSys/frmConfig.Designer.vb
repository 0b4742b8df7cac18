Namespace HisabSys
Partial Class frmConfig
    Inherits HisabSys.oFormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Blends4 As cBlendItems = New cBlendItems
        Dim FocalPoints4 As cFocalPoints = New cFocalPoints
        Dim Blends5 As cBlendItems = New cBlendItems
        Dim FocalPoints5 As cFocalPoints = New cFocalPoints
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.Label1 = New HisabSys.Controls.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New HisabSys.Controls.Label
        Me.Label3 = New HisabSys.Controls.Label
        Me.btnFolder = New HisabSys.Controls.xButton
        Me.btnReset1 = New HisabSys.Controls.CButton
        Me.btnRemove = New HisabSys.Controls.CButton
        Me.TbControl1 = New HisabSys.Controls.TbControl
        Me.tabPgSystemData = New System.Windows.Forms.TabPage
        Me.TxtBoxHint12 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp23 = New HisabSys.Controls.LabelSp
        Me.SupportFormClose = New HisabSys.Controls.ChkBox
        Me.Panel4 = New HisabSys.Controls.Panel
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label18 = New HisabSys.Controls.Label
        Me.Label17 = New HisabSys.Controls.Label
        Me.Label7 = New HisabSys.Controls.Label
        Me.SetThemeCustom = New HisabSys.Controls.ChkBox
        Me.TxtBoxHint8 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp19 = New HisabSys.Controls.LabelSp
        Me.PwdEye2 = New HisabSys.Controls.PwdEye
        Me.LabelSp18 = New HisabSys.Controls.LabelSp
        Me.TxtBoxHint7 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp17 = New HisabSys.Controls.LabelSp
        Me.Cbo6 = New HisabSys.Controls.Cbo
        Me.LabelSp16 = New HisabSys.Controls.LabelSp
        Me.LabelSp15 = New HisabSys.Controls.LabelSp
        Me.PwdEye1 = New HisabSys.Controls.PwdEye
        Me.LabelSp14 = New HisabSys.Controls.LabelSp
        Me.TxtBoxHint6 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp13 = New HisabSys.Controls.LabelSp
        Me.TxtBox5 = New HisabSys.Controls.TxtBox
        Me.btnCode = New HisabSys.Controls.CButton
        Me.Cbo5 = New HisabSys.Controls.Cbo
        Me.LabelSp10 = New HisabSys.Controls.LabelSp
        Me.LabelSp8 = New HisabSys.Controls.LabelSp
        Me.Cbo4 = New HisabSys.Controls.Cbo
        Me.Cbo3 = New HisabSys.Controls.Cbo
        Me.LabelSp102 = New HisabSys.Controls.LabelSp
        Me.SupportLogin = New HisabSys.Controls.ChkBox
        Me.SupportCompanyOpen = New HisabSys.Controls.ChkBox
        Me.LabelSp4 = New HisabSys.Controls.LabelSp
        Me.TxtBoxNum1 = New HisabSys.Controls.TxtBoxNum
        Me.TxtBoxHint5 = New HisabSys.Controls.TxtBoxHint
        Me.TxtBoxHint4 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp2 = New HisabSys.Controls.LabelSp
        Me.TxtBoxHint3 = New HisabSys.Controls.TxtBoxHint
        Me.TxtBoxDt1 = New HisabSys.Controls.TxtBoxDt
        Me.Cbo2 = New HisabSys.Controls.Cbo
        Me.TxtBoxHint2 = New HisabSys.Controls.TxtBoxHint
        Me.TxtBoxHint1 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp48 = New HisabSys.Controls.LabelSp
        Me.LabelSp46 = New HisabSys.Controls.LabelSp
        Me.LabelSp30 = New HisabSys.Controls.LabelSp
        Me.LabelSp32 = New HisabSys.Controls.LabelSp
        Me.LabelSp34 = New HisabSys.Controls.LabelSp
        Me.LabelSp12 = New HisabSys.Controls.LabelSp
        Me.LabelSp11 = New HisabSys.Controls.LabelSp
        Me.LabelSp9 = New HisabSys.Controls.LabelSp
        Me.LabelSp7 = New HisabSys.Controls.LabelSp
        Me.LabelSp5 = New HisabSys.Controls.LabelSp
        Me.LabelSp3 = New HisabSys.Controls.LabelSp
        Me.LabelSp1 = New HisabSys.Controls.LabelSp
        Me.grpBackcolor1 = New HisabSys.Controls.GrpBox
        Me.Cbo8 = New HisabSys.Controls.Cbo
        Me.Cbo7 = New HisabSys.Controls.Cbo
        Me.lblNoColor = New HisabSys.Controls.Label
        Me.LabelSp121 = New HisabSys.Controls.LabelSp
        Me.LabelSp120 = New HisabSys.Controls.LabelSp
        Me.LabelSp119 = New HisabSys.Controls.LabelSp
        Me.LabelSp125 = New HisabSys.Controls.LabelSp
        Me.LabelSp123 = New HisabSys.Controls.LabelSp
        Me.LabelSp118 = New HisabSys.Controls.LabelSp
        Me.lblFillColorC = New HisabSys.Controls.Label
        Me.lblFillColorB = New HisabSys.Controls.Label
        Me.lblFillColorA = New HisabSys.Controls.Label
        Me.lblFillColor = New HisabSys.Controls.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.grpWallpaper1 = New HisabSys.Controls.GrpBox
        Me.GuiWallPaper2 = New GuiWallPaper
        Me.LabelSp21 = New HisabSys.Controls.LabelSp
        Me.LabelSp22 = New HisabSys.Controls.LabelSp
        Me.TabConfig = New System.Windows.Forms.TabPage
        Me.TxtBoxHint11 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp20 = New HisabSys.Controls.LabelSp
        Me.TxtBoxHint10 = New HisabSys.Controls.TxtBoxHint
        Me.TxtBoxHint9 = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp6 = New HisabSys.Controls.LabelSp
        Me.TxtBox1 = New HisabSys.Controls.TxtBox
        Me.btnCode2 = New HisabSys.Controls.CButton
        Me.WallpaperOn = New HisabSys.Controls.ChkBox
        Me.WallBackColorsOn = New HisabSys.Controls.ChkBox
        Me.EnableVisualStyles = New HisabSys.Controls.ChkBox
        Me.LabelSp67 = New HisabSys.Controls.LabelSp
        Me.LabelSp65 = New HisabSys.Controls.LabelSp
        Me.LabelSp57 = New HisabSys.Controls.LabelSp
        Me.LabelSp24 = New HisabSys.Controls.LabelSp
        Me.TxtBoxNum2 = New HisabSys.Controls.TxtBoxNum
        Me.LabelSp25 = New HisabSys.Controls.LabelSp
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbControl1.SuspendLayout()
        Me.tabPgSystemData.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.grpBackcolor1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWallpaper1.SuspendLayout()
        Me.TabConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Pink
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 23)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Application CodeProject"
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
        'btnFolder
        '
        Me.btnFolder.BackColor = System.Drawing.Color.Transparent
        Me.btnFolder.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnFolder.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnFolder.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnFolder.Corners.All = CType(2, Short)
        Me.btnFolder.Corners.LowerLeft = CType(2, Short)
        Me.btnFolder.Corners.LowerRight = CType(2, Short)
        Me.btnFolder.Corners.UpperLeft = CType(2, Short)
        Me.btnFolder.Corners.UpperRight = CType(2, Short)
        Me.btnFolder.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFolder.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnFolder.ForeColor = System.Drawing.Color.White
        Me.btnFolder.Location = New System.Drawing.Point(548, 31)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Shape = HisabSys.ZENVAREX.eShape.Ellipse
        Me.btnFolder.Size = New System.Drawing.Size(27, 28)
        Me.btnFolder.TabIndex = 97
        Me.btnFolder.Text = "..."
        '
        'btnReset1
        '
        Me.btnReset1.BackColor = System.Drawing.Color.White
        Me.btnReset1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnReset1.Border.Color = System.Drawing.Color.DimGray
        Me.btnReset1.Border.ModeOn = True
        Me.btnReset1.Corners.All = CType(0, Short)
        Me.btnReset1.Corners.LowerLeft = CType(0, Short)
        Me.btnReset1.Corners.LowerRight = CType(0, Short)
        Me.btnReset1.Corners.UpperLeft = CType(0, Short)
        Me.btnReset1.Corners.UpperRight = CType(0, Short)
        Me.btnReset1.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnReset1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnReset1.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnReset1.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnReset1.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnReset1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnReset1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset1.ForeColor = System.Drawing.Color.White
        Me.btnReset1.ImageIndex = 0
        Me.btnReset1.IsClicked = False
        Me.btnReset1.Location = New System.Drawing.Point(693, 28)
        Me.btnReset1.Name = "btnReset1"
        Me.btnReset1.Size = New System.Drawing.Size(82, 31)
        Me.btnReset1.TabIndex = 102
        Me.btnReset1.Text = "Reset 1"
        Me.btnReset1.UseVisualStyleBackColor = False
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.White
        Me.btnRemove.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnRemove.Border.Color = System.Drawing.Color.DimGray
        Me.btnRemove.Border.ModeOn = True
        Me.btnRemove.Corners.All = CType(0, Short)
        Me.btnRemove.Corners.LowerLeft = CType(0, Short)
        Me.btnRemove.Corners.LowerRight = CType(0, Short)
        Me.btnRemove.Corners.UpperLeft = CType(0, Short)
        Me.btnRemove.Corners.UpperRight = CType(0, Short)
        Me.btnRemove.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Red
        Me.btnRemove.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRemove.FillColor.FillColorA = System.Drawing.Color.Crimson
        Me.btnRemove.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnRemove.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnRemove.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.ForeColor = System.Drawing.Color.White
        Me.btnRemove.ImageIndex = 0
        Me.btnRemove.IsClicked = False
        Me.btnRemove.Location = New System.Drawing.Point(780, 28)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(82, 31)
        Me.btnRemove.TabIndex = 103
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'TbControl1
        '
        Me.TbControl1.Controls.Add(Me.tabPgSystemData)
        Me.TbControl1.Controls.Add(Me.TabConfig)
        Me.TbControl1.HotTabBackColor = System.Drawing.Color.Plum
        Me.TbControl1.HotTrack = True
        Me.TbControl1.ItemSize = New System.Drawing.Size(200, 35)
        Me.TbControl1.Location = New System.Drawing.Point(29, 119)
        Me.TbControl1.Name = "TbControl1"
        Me.TbControl1.SelectedIndex = 0
        Me.TbControl1.Size = New System.Drawing.Size(1186, 635)
        Me.TbControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TbControl1.TabBackColor = System.Drawing.Color.White
        Me.TbControl1.TabIndex = 106
        Me.TbControl1.TabSelectdForeColor = System.Drawing.Color.Empty
        '
        'tabPgSystemData
        '
        Me.tabPgSystemData.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxNum2)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp25)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint12)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp23)
        Me.tabPgSystemData.Controls.Add(Me.SupportFormClose)
        Me.tabPgSystemData.Controls.Add(Me.Panel4)
        Me.tabPgSystemData.Controls.Add(Me.btnRemove)
        Me.tabPgSystemData.Controls.Add(Me.btnReset1)
        Me.tabPgSystemData.Controls.Add(Me.SetThemeCustom)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint8)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp19)
        Me.tabPgSystemData.Controls.Add(Me.PwdEye2)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp18)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint7)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp17)
        Me.tabPgSystemData.Controls.Add(Me.Cbo6)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp16)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp15)
        Me.tabPgSystemData.Controls.Add(Me.PwdEye1)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp14)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint6)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp13)
        Me.tabPgSystemData.Controls.Add(Me.TxtBox5)
        Me.tabPgSystemData.Controls.Add(Me.btnCode)
        Me.tabPgSystemData.Controls.Add(Me.Cbo5)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp10)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp8)
        Me.tabPgSystemData.Controls.Add(Me.Cbo4)
        Me.tabPgSystemData.Controls.Add(Me.Cbo3)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp102)
        Me.tabPgSystemData.Controls.Add(Me.SupportLogin)
        Me.tabPgSystemData.Controls.Add(Me.SupportCompanyOpen)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp4)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxNum1)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint5)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint4)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp2)
        Me.tabPgSystemData.Controls.Add(Me.btnFolder)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint3)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxDt1)
        Me.tabPgSystemData.Controls.Add(Me.Cbo2)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint2)
        Me.tabPgSystemData.Controls.Add(Me.TxtBoxHint1)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp48)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp46)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp30)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp32)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp34)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp12)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp11)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp9)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp7)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp5)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp3)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp1)
        Me.tabPgSystemData.Controls.Add(Me.grpBackcolor1)
        Me.tabPgSystemData.Controls.Add(Me.grpWallpaper1)
        Me.tabPgSystemData.Location = New System.Drawing.Point(4, 39)
        Me.tabPgSystemData.Name = "tabPgSystemData"
        Me.tabPgSystemData.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgSystemData.Size = New System.Drawing.Size(1178, 592)
        Me.tabPgSystemData.TabIndex = 0
        Me.tabPgSystemData.Text = "Level 2 [Project]"
        '
        'TxtBoxHint12
        '
        Me.TxtBoxHint12.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint12.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint12.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint12.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint12.EntryRange.ShowErrorIcon = False
        Me.TxtBoxHint12.EntryValidity.ShowErrorIcon = False
        Me.TxtBoxHint12.HintDetails.HintText = "(01234) 555100/555200"
        Me.TxtBoxHint12.Location = New System.Drawing.Point(29, 393)
        Me.TxtBoxHint12.Name = "TxtBoxHint12"
        Me.TxtBoxHint12.Size = New System.Drawing.Size(256, 23)
        Me.TxtBoxHint12.TabIndex = 261
        '
        'LabelSp23
        '
        Me.LabelSp23.AutoSize = True
        Me.LabelSp23.Location = New System.Drawing.Point(26, 375)
        Me.LabelSp23.Name = "LabelSp23"
        Me.LabelSp23.Size = New System.Drawing.Size(110, 16)
        Me.LabelSp23.TabIndex = 291
        Me.LabelSp23.Text = "Phone (e.g. Land)"
        '
        'SupportFormClose
        '
        Me.SupportFormClose.BackColor = System.Drawing.Color.Transparent
        Me.SupportFormClose.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportFormClose.Checked = True
        Me.SupportFormClose.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SupportFormClose.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SupportFormClose.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SupportFormClose.Location = New System.Drawing.Point(8, 561)
        Me.SupportFormClose.Name = "SupportFormClose"
        Me.SupportFormClose.Size = New System.Drawing.Size(188, 20)
        Me.SupportFormClose.TabIndex = 272
        Me.SupportFormClose.Text = "Support FormClosePrompt"
        Me.SupportFormClose.TextForNormal = "Support FormClosePrompt"
        Me.SupportFormClose.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel4.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel4.Controls.Add(Me.Button8)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Corners.All = CType(0, Short)
        Me.Panel4.Corners.LowerLeft = CType(0, Short)
        Me.Panel4.Corners.LowerRight = CType(0, Short)
        Me.Panel4.Corners.UpperLeft = CType(0, Short)
        Me.Panel4.Corners.UpperRight = CType(0, Short)
        Me.Panel4.Location = New System.Drawing.Point(1045, 513)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(115, 67)
        Me.Panel4.TabIndex = 289
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Location = New System.Drawing.Point(6, 39)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(102, 23)
        Me.Button8.TabIndex = 172
        Me.Button8.Text = "FlatButtonBack"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label18.ForeColor = System.Drawing.Color.LightGray
        Me.Label18.Location = New System.Drawing.Point(1, 31)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 55)
        Me.Label18.TabIndex = 253
        Me.Label18.Text = "FlatButtonsBack"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label18.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label17
        '
        Me.Label17.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label17.ForeColor = System.Drawing.Color.LightGray
        Me.Label17.Location = New System.Drawing.Point(15, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(85, 23)
        Me.Label17.TabIndex = 252
        Me.Label17.Text = "ButtonsBack"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label7
        '
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Location = New System.Drawing.Point(-12, -9)
        Me.Label7.Name = "Label7"
        Me.Label7.RotateAngle = -30
        Me.Label7.Size = New System.Drawing.Size(75, 52)
        Me.Label7.TabIndex = 171
        Me.Label7.Text = "FormBack"
        Me.Label7.TextOffset = New System.Drawing.Point(-10, 40)
        Me.Label7.Visible = False
        '
        'SetThemeCustom
        '
        Me.SetThemeCustom.BackColor = System.Drawing.Color.Transparent
        Me.SetThemeCustom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SetThemeCustom.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SetThemeCustom.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SetThemeCustom.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetThemeCustom.ForeColor = System.Drawing.Color.Firebrick
        Me.SetThemeCustom.Location = New System.Drawing.Point(904, 513)
        Me.SetThemeCustom.Name = "SetThemeCustom"
        Me.SetThemeCustom.Size = New System.Drawing.Size(121, 20)
        Me.SetThemeCustom.TabIndex = 288
        Me.SetThemeCustom.Text = "SetThemeCustom"
        Me.SetThemeCustom.TextForNormal = "SetThemeCustom"
        Me.SetThemeCustom.UseVisualStyleBackColor = False
        '
        'TxtBoxHint8
        '
        Me.TxtBoxHint8.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint8.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint8.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint8.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint8.HintDetails.HintText = "User ID"
        Me.TxtBoxHint8.Location = New System.Drawing.Point(712, 145)
        Me.TxtBoxHint8.Name = "TxtBoxHint8"
        Me.TxtBoxHint8.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint8.TabIndex = 267
        '
        'LabelSp19
        '
        Me.LabelSp19.AutoSize = True
        Me.LabelSp19.Location = New System.Drawing.Point(602, 148)
        Me.LabelSp19.Name = "LabelSp19"
        Me.LabelSp19.Size = New System.Drawing.Size(50, 16)
        Me.LabelSp19.TabIndex = 286
        Me.LabelSp19.Text = "User ID"
        '
        'PwdEye2
        '
        Me.PwdEye2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PwdEye2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PwdEye2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PwdEye2.Location = New System.Drawing.Point(712, 194)
        Me.PwdEye2.Name = "PwdEye2"
        Me.PwdEye2.Size = New System.Drawing.Size(150, 23)
        Me.PwdEye2.TabIndex = 269
        Me.PwdEye2.UseSystemPassword = True
        '
        'LabelSp18
        '
        Me.LabelSp18.AutoSize = True
        Me.LabelSp18.Location = New System.Drawing.Point(602, 196)
        Me.LabelSp18.Name = "LabelSp18"
        Me.LabelSp18.Size = New System.Drawing.Size(63, 16)
        Me.LabelSp18.TabIndex = 284
        Me.LabelSp18.Text = "Password"
        '
        'TxtBoxHint7
        '
        Me.TxtBoxHint7.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint7.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint7.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint7.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint7.HintDetails.HintText = "Db name (Business)"
        Me.TxtBoxHint7.Location = New System.Drawing.Point(712, 169)
        Me.TxtBoxHint7.Name = "TxtBoxHint7"
        Me.TxtBoxHint7.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint7.TabIndex = 268
        '
        'LabelSp17
        '
        Me.LabelSp17.AutoSize = True
        Me.LabelSp17.Location = New System.Drawing.Point(602, 173)
        Me.LabelSp17.Name = "LabelSp17"
        Me.LabelSp17.Size = New System.Drawing.Size(97, 16)
        Me.LabelSp17.TabIndex = 282
        Me.LabelSp17.Text = "Database name"
        '
        'Cbo6
        '
        Me.Cbo6.DataFillProperty.Sql = Nothing
        Me.Cbo6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo6.FormattingEnabled = True
        Me.Cbo6.Location = New System.Drawing.Point(712, 120)
        Me.Cbo6.Name = "Cbo6"
        Me.Cbo6.Size = New System.Drawing.Size(150, 24)
        Me.Cbo6.TabIndex = 266
        '
        'LabelSp16
        '
        Me.LabelSp16.AutoSize = True
        Me.LabelSp16.Location = New System.Drawing.Point(602, 124)
        Me.LabelSp16.Name = "LabelSp16"
        Me.LabelSp16.Size = New System.Drawing.Size(89, 16)
        Me.LabelSp16.TabIndex = 280
        Me.LabelSp16.Text = "DatabaseType"
        '
        'LabelSp15
        '
        Me.LabelSp15.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp15.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp15.Location = New System.Drawing.Point(585, 97)
        Me.LabelSp15.Name = "LabelSp15"
        Me.LabelSp15.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp15.TabIndex = 279
        Me.LabelSp15.Text = "BusinessDatabaseType"
        '
        'PwdEye1
        '
        Me.PwdEye1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PwdEye1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PwdEye1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PwdEye1.Location = New System.Drawing.Point(422, 172)
        Me.PwdEye1.Name = "PwdEye1"
        Me.PwdEye1.Size = New System.Drawing.Size(150, 23)
        Me.PwdEye1.TabIndex = 265
        Me.PwdEye1.UseSystemPassword = True
        '
        'LabelSp14
        '
        Me.LabelSp14.AutoSize = True
        Me.LabelSp14.Location = New System.Drawing.Point(313, 173)
        Me.LabelSp14.Name = "LabelSp14"
        Me.LabelSp14.Size = New System.Drawing.Size(63, 16)
        Me.LabelSp14.TabIndex = 277
        Me.LabelSp14.Text = "Password"
        '
        'TxtBoxHint6
        '
        Me.TxtBoxHint6.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint6.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint6.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint6.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint6.HintDetails.HintText = "Db name (System)"
        Me.TxtBoxHint6.Location = New System.Drawing.Point(422, 147)
        Me.TxtBoxHint6.Name = "TxtBoxHint6"
        Me.TxtBoxHint6.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint6.TabIndex = 264
        '
        'LabelSp13
        '
        Me.LabelSp13.AutoSize = True
        Me.LabelSp13.Location = New System.Drawing.Point(313, 149)
        Me.LabelSp13.Name = "LabelSp13"
        Me.LabelSp13.Size = New System.Drawing.Size(97, 16)
        Me.LabelSp13.TabIndex = 275
        Me.LabelSp13.Text = "Database name"
        '
        'TxtBox5
        '
        Me.TxtBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtBox5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox5.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox5.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox5.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox5.Location = New System.Drawing.Point(299, 260)
        Me.TxtBox5.Multiline = True
        Me.TxtBox5.Name = "TxtBox5"
        Me.TxtBox5.ReadOnly = True
        Me.TxtBox5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox5.Size = New System.Drawing.Size(563, 320)
        Me.TxtBox5.TabIndex = 274
        '
        'btnCode
        '
        Me.btnCode.BackColor = System.Drawing.Color.White
        Me.btnCode.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCode.Border.Color = System.Drawing.Color.DimGray
        Me.btnCode.Border.ModeOn = True
        Me.btnCode.Corners.All = CType(0, Short)
        Me.btnCode.Corners.LowerLeft = CType(0, Short)
        Me.btnCode.Corners.LowerRight = CType(0, Short)
        Me.btnCode.Corners.UpperLeft = CType(0, Short)
        Me.btnCode.Corners.UpperRight = CType(0, Short)
        Me.btnCode.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnCode.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCode.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnCode.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnCode.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnCode.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCode.ForeColor = System.Drawing.Color.White
        Me.btnCode.ImageIndex = 0
        Me.btnCode.IsClicked = False
        Me.btnCode.Location = New System.Drawing.Point(299, 230)
        Me.btnCode.Name = "btnCode"
        Me.btnCode.Size = New System.Drawing.Size(82, 24)
        Me.btnCode.TabIndex = 273
        Me.btnCode.Text = "Create Code"
        Me.btnCode.UseVisualStyleBackColor = False
        '
        'Cbo5
        '
        Me.Cbo5.DataFillProperty.Sql = Nothing
        Me.Cbo5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo5.FormattingEnabled = True
        Me.Cbo5.Location = New System.Drawing.Point(422, 121)
        Me.Cbo5.Name = "Cbo5"
        Me.Cbo5.Size = New System.Drawing.Size(150, 24)
        Me.Cbo5.TabIndex = 263
        '
        'LabelSp10
        '
        Me.LabelSp10.AutoSize = True
        Me.LabelSp10.Location = New System.Drawing.Point(313, 126)
        Me.LabelSp10.Name = "LabelSp10"
        Me.LabelSp10.Size = New System.Drawing.Size(89, 16)
        Me.LabelSp10.TabIndex = 271
        Me.LabelSp10.Text = "DatabaseType"
        '
        'LabelSp8
        '
        Me.LabelSp8.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp8.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp8.Location = New System.Drawing.Point(296, 97)
        Me.LabelSp8.Name = "LabelSp8"
        Me.LabelSp8.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp8.TabIndex = 270
        Me.LabelSp8.Text = "SetSysDatabaseType"
        '
        'Cbo4
        '
        Me.Cbo4.DataFillProperty.Sql = Nothing
        Me.Cbo4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo4.FormattingEnabled = True
        Me.Cbo4.Location = New System.Drawing.Point(1010, 484)
        Me.Cbo4.Name = "Cbo4"
        Me.Cbo4.Size = New System.Drawing.Size(150, 24)
        Me.Cbo4.TabIndex = 268
        '
        'Cbo3
        '
        Me.Cbo3.DataFillProperty.Sql = Nothing
        Me.Cbo3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo3.FormattingEnabled = True
        Me.Cbo3.Location = New System.Drawing.Point(1010, 458)
        Me.Cbo3.Name = "Cbo3"
        Me.Cbo3.Size = New System.Drawing.Size(150, 24)
        Me.Cbo3.TabIndex = 267
        '
        'LabelSp102
        '
        Me.LabelSp102.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp102.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp102.Location = New System.Drawing.Point(5, 472)
        Me.LabelSp102.Name = "LabelSp102"
        Me.LabelSp102.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp102.TabIndex = 266
        Me.LabelSp102.Text = "SystemData.Master.Options"
        '
        'SupportLogin
        '
        Me.SupportLogin.BackColor = System.Drawing.Color.Transparent
        Me.SupportLogin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportLogin.Checked = True
        Me.SupportLogin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SupportLogin.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SupportLogin.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SupportLogin.Location = New System.Drawing.Point(8, 496)
        Me.SupportLogin.Name = "SupportLogin"
        Me.SupportLogin.Size = New System.Drawing.Size(162, 20)
        Me.SupportLogin.TabIndex = 270
        Me.SupportLogin.Text = "SupportLogin"
        Me.SupportLogin.TextForNormal = "SupportLogin"
        Me.SupportLogin.UseVisualStyleBackColor = False
        '
        'SupportCompanyOpen
        '
        Me.SupportCompanyOpen.BackColor = System.Drawing.Color.Transparent
        Me.SupportCompanyOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportCompanyOpen.Checked = True
        Me.SupportCompanyOpen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SupportCompanyOpen.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SupportCompanyOpen.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SupportCompanyOpen.Location = New System.Drawing.Point(8, 522)
        Me.SupportCompanyOpen.Name = "SupportCompanyOpen"
        Me.SupportCompanyOpen.Size = New System.Drawing.Size(162, 20)
        Me.SupportCompanyOpen.TabIndex = 271
        Me.SupportCompanyOpen.Text = "SupportCompanyOpen"
        Me.SupportCompanyOpen.TextForNormal = "SupportCompanyOpen"
        Me.SupportCompanyOpen.UseVisualStyleBackColor = False
        '
        'LabelSp4
        '
        Me.LabelSp4.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp4.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp4.Location = New System.Drawing.Point(881, 437)
        Me.LabelSp4.Name = "LabelSp4"
        Me.LabelSp4.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp4.TabIndex = 262
        Me.LabelSp4.Text = "Customized appearance"
        '
        'TxtBoxNum1
        '
        Me.TxtBoxNum1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum1.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.TxtBoxNum1.Location = New System.Drawing.Point(174, 336)
        Me.TxtBoxNum1.Name = "TxtBoxNum1"
        Me.TxtBoxNum1.Size = New System.Drawing.Size(110, 23)
        Me.TxtBoxNum1.TabIndex = 260
        '
        'TxtBoxHint5
        '
        Me.TxtBoxHint5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint5.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint5.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint5.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint5.HintDetails.HintText = "Application key"
        Me.TxtBoxHint5.Location = New System.Drawing.Point(28, 311)
        Me.TxtBoxHint5.Name = "TxtBoxHint5"
        Me.TxtBoxHint5.Size = New System.Drawing.Size(256, 23)
        Me.TxtBoxHint5.TabIndex = 259
        '
        'TxtBoxHint4
        '
        Me.TxtBoxHint4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint4.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint4.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint4.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint4.HintDetails.HintText = "Application name"
        Me.TxtBoxHint4.Location = New System.Drawing.Point(28, 260)
        Me.TxtBoxHint4.Name = "TxtBoxHint4"
        Me.TxtBoxHint4.Size = New System.Drawing.Size(256, 23)
        Me.TxtBoxHint4.TabIndex = 258
        '
        'LabelSp2
        '
        Me.LabelSp2.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp2.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp2.Location = New System.Drawing.Point(5, 220)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp2.TabIndex = 258
        Me.LabelSp2.Text = "SetAppLockData"
        '
        'TxtBoxHint3
        '
        Me.TxtBoxHint3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint3.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint3.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint3.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint3.HintDetails.HintText = "Power code/Key Value"
        Me.TxtBoxHint3.Location = New System.Drawing.Point(133, 172)
        Me.TxtBoxHint3.Name = "TxtBoxHint3"
        Me.TxtBoxHint3.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint3.TabIndex = 257
        '
        'TxtBoxDt1
        '
        Me.TxtBoxDt1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxDt1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxDt1.CenturyBySystem = False
        Me.TxtBoxDt1.CenturyOn = True
        Me.TxtBoxDt1.DefaultValue = New Date(2017, 1, 13, 0, 0, 0, 0)
        Me.TxtBoxDt1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxDt1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxDt1.EntryValidity.Required = True
        Me.TxtBoxDt1.Location = New System.Drawing.Point(133, 147)
        Me.TxtBoxDt1.Name = "TxtBoxDt1"
        Me.TxtBoxDt1.RequiredValidity.Required = True
        Me.TxtBoxDt1.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxDt1.TabIndex = 256
        Me.TxtBoxDt1.Text = "__/__/____"
        Me.TxtBoxDt1.Value = "null"
        '
        'Cbo2
        '
        Me.Cbo2.DataFillProperty.Sql = Nothing
        Me.Cbo2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo2.FormattingEnabled = True
        Me.Cbo2.Location = New System.Drawing.Point(133, 121)
        Me.Cbo2.Name = "Cbo2"
        Me.Cbo2.Size = New System.Drawing.Size(150, 24)
        Me.Cbo2.TabIndex = 255
        '
        'TxtBoxHint2
        '
        Me.TxtBoxHint2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint2.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint2.EntryValidity.Required = True
        Me.TxtBoxHint2.HintDetails.HintText = "Your Product Name"
        Me.TxtBoxHint2.Location = New System.Drawing.Point(133, 58)
        Me.TxtBoxHint2.Name = "TxtBoxHint2"
        Me.TxtBoxHint2.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint2.TabIndex = 254
        '
        'TxtBoxHint1
        '
        Me.TxtBoxHint1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint1.EntryValidity.Required = True
        Me.TxtBoxHint1.HintDetails.HintText = "Your Development Media Location"
        Me.TxtBoxHint1.Location = New System.Drawing.Point(133, 33)
        Me.TxtBoxHint1.Name = "TxtBoxHint1"
        Me.TxtBoxHint1.Size = New System.Drawing.Size(410, 23)
        Me.TxtBoxHint1.TabIndex = 253
        '
        'LabelSp48
        '
        Me.LabelSp48.AutoSize = True
        Me.LabelSp48.Location = New System.Drawing.Point(904, 485)
        Me.LabelSp48.Name = "LabelSp48"
        Me.LabelSp48.Size = New System.Drawing.Size(48, 16)
        Me.LabelSp48.TabIndex = 158
        Me.LabelSp48.Text = "Theme"
        '
        'LabelSp46
        '
        Me.LabelSp46.AutoSize = True
        Me.LabelSp46.Location = New System.Drawing.Point(904, 461)
        Me.LabelSp46.Name = "LabelSp46"
        Me.LabelSp46.Size = New System.Drawing.Size(60, 16)
        Me.LabelSp46.TabIndex = 156
        Me.LabelSp46.Text = "SkinType"
        '
        'LabelSp30
        '
        Me.LabelSp30.AutoSize = True
        Me.LabelSp30.Location = New System.Drawing.Point(25, 242)
        Me.LabelSp30.Name = "LabelSp30"
        Me.LabelSp30.Size = New System.Drawing.Size(69, 16)
        Me.LabelSp30.TabIndex = 143
        Me.LabelSp30.Text = "cAppName"
        '
        'LabelSp32
        '
        Me.LabelSp32.AutoSize = True
        Me.LabelSp32.Location = New System.Drawing.Point(25, 291)
        Me.LabelSp32.Name = "LabelSp32"
        Me.LabelSp32.Size = New System.Drawing.Size(56, 16)
        Me.LabelSp32.TabIndex = 141
        Me.LabelSp32.Text = "cAppKey"
        '
        'LabelSp34
        '
        Me.LabelSp34.AutoSize = True
        Me.LabelSp34.Location = New System.Drawing.Point(133, 338)
        Me.LabelSp34.Name = "LabelSp34"
        Me.LabelSp34.Size = New System.Drawing.Size(35, 16)
        Me.LabelSp34.TabIndex = 139
        Me.LabelSp34.Text = "nSID"
        '
        'LabelSp12
        '
        Me.LabelSp12.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp12.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp12.Location = New System.Drawing.Point(5, 97)
        Me.LabelSp12.Name = "LabelSp12"
        Me.LabelSp12.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp12.TabIndex = 122
        Me.LabelSp12.Text = "SetAuthentication"
        '
        'LabelSp11
        '
        Me.LabelSp11.AutoSize = True
        Me.LabelSp11.Location = New System.Drawing.Point(26, 149)
        Me.LabelSp11.Name = "LabelSp11"
        Me.LabelSp11.Size = New System.Drawing.Size(57, 16)
        Me.LabelSp11.TabIndex = 120
        Me.LabelSp11.Text = "PermitDt"
        '
        'LabelSp9
        '
        Me.LabelSp9.AutoSize = True
        Me.LabelSp9.Location = New System.Drawing.Point(26, 123)
        Me.LabelSp9.Name = "LabelSp9"
        Me.LabelSp9.Size = New System.Drawing.Size(98, 16)
        Me.LabelSp9.TabIndex = 118
        Me.LabelSp9.Text = "AuthoringMode "
        '
        'LabelSp7
        '
        Me.LabelSp7.AutoSize = True
        Me.LabelSp7.Location = New System.Drawing.Point(26, 177)
        Me.LabelSp7.Name = "LabelSp7"
        Me.LabelSp7.Size = New System.Drawing.Size(60, 16)
        Me.LabelSp7.TabIndex = 116
        Me.LabelSp7.Text = "KeyValue"
        '
        'LabelSp5
        '
        Me.LabelSp5.AutoSize = True
        Me.LabelSp5.Location = New System.Drawing.Point(26, 58)
        Me.LabelSp5.Name = "LabelSp5"
        Me.LabelSp5.Size = New System.Drawing.Size(84, 16)
        Me.LabelSp5.TabIndex = 114
        Me.LabelSp5.Text = "ProductName"
        '
        'LabelSp3
        '
        Me.LabelSp3.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp3.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp3.Location = New System.Drawing.Point(5, 10)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp3.TabIndex = 113
        Me.LabelSp3.Text = "SetProductName"
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Location = New System.Drawing.Point(26, 34)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(86, 16)
        Me.LabelSp1.TabIndex = 111
        Me.LabelSp1.Text = "DevMediaLOC"
        '
        'grpBackcolor1
        '
        Me.grpBackcolor1.BackColorOfGp = System.Drawing.Color.White
        Me.grpBackcolor1.Controls.Add(Me.Cbo8)
        Me.grpBackcolor1.Controls.Add(Me.Cbo7)
        Me.grpBackcolor1.Controls.Add(Me.lblNoColor)
        Me.grpBackcolor1.Controls.Add(Me.LabelSp121)
        Me.grpBackcolor1.Controls.Add(Me.LabelSp120)
        Me.grpBackcolor1.Controls.Add(Me.LabelSp119)
        Me.grpBackcolor1.Controls.Add(Me.LabelSp125)
        Me.grpBackcolor1.Controls.Add(Me.LabelSp123)
        Me.grpBackcolor1.Controls.Add(Me.LabelSp118)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColorC)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColorB)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColorA)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColor)
        Me.grpBackcolor1.Controls.Add(Me.PictureBox4)
        Me.grpBackcolor1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBackcolor1.GrpOptions.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.grpBackcolor1.GrpOptions.Border.Color = System.Drawing.Color.RoyalBlue
        Me.grpBackcolor1.GrpOptions.CaptionAlign = HisabSys.eGrpBoxCaptionAlign.Center
        Me.grpBackcolor1.GrpOptions.CaptionColor = System.Drawing.Color.Yellow
        Me.grpBackcolor1.GrpOptions.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.GrpOptions.FillColor.FillColorA = System.Drawing.Color.RoyalBlue
        Me.grpBackcolor1.GrpOptions.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.ApplyMe = True
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorA = System.Drawing.Color.DarkKhaki
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorB = System.Drawing.Color.DarkKhaki
        Blends4.iColor = New System.Drawing.Color() {System.Drawing.Color.DarkKhaki, System.Drawing.Color.DarkKhaki, System.Drawing.Color.Olive}
        Blends4.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorBlend = Blends4
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorC = System.Drawing.Color.Olive
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FocalPoints = FocalPoints4
        Me.grpBackcolor1.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.Location = New System.Drawing.Point(879, 10)
        Me.grpBackcolor1.Name = "grpBackcolor1"
        Me.grpBackcolor1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.grpBackcolor1.Size = New System.Drawing.Size(285, 208)
        Me.grpBackcolor1.TabIndex = 74
        Me.grpBackcolor1.TabStop = False
        Me.grpBackcolor1.Text = "Back Colour (Custom)"
        '
        'Cbo8
        '
        Me.Cbo8.DataFillProperty.Sql = Nothing
        Me.Cbo8.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbo8.FormattingEnabled = True
        Me.Cbo8.Location = New System.Drawing.Point(127, 172)
        Me.Cbo8.Name = "Cbo8"
        Me.Cbo8.Size = New System.Drawing.Size(150, 22)
        Me.Cbo8.TabIndex = 289
        '
        'Cbo7
        '
        Me.Cbo7.DataFillProperty.Sql = Nothing
        Me.Cbo7.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbo7.FormattingEnabled = True
        Me.Cbo7.Location = New System.Drawing.Point(127, 148)
        Me.Cbo7.Name = "Cbo7"
        Me.Cbo7.Size = New System.Drawing.Size(150, 22)
        Me.Cbo7.TabIndex = 288
        '
        'lblNoColor
        '
        Me.lblNoColor.BackColor = System.Drawing.Color.White
        Me.lblNoColor.BackTransparent = HisabSys.eBackTransparent.Parent
        Me.lblNoColor.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblNoColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.lblNoColor.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblNoColor.Location = New System.Drawing.Point(40, 75)
        Me.lblNoColor.Name = "lblNoColor"
        Me.lblNoColor.Size = New System.Drawing.Size(87, 22)
        Me.lblNoColor.StatusBarText.StatusBarText = Nothing
        Me.lblNoColor.TabIndex = 1
        Me.lblNoColor.Text = "No Colour"
        Me.lblNoColor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNoColor.Visible = False
        '
        'LabelSp121
        '
        Me.LabelSp121.AutoSize = True
        Me.LabelSp121.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp121.Location = New System.Drawing.Point(173, 118)
        Me.LabelSp121.Name = "LabelSp121"
        Me.LabelSp121.Size = New System.Drawing.Size(60, 15)
        Me.LabelSp121.TabIndex = 133
        Me.LabelSp121.Text = "FillColorC"
        '
        'LabelSp120
        '
        Me.LabelSp120.AutoSize = True
        Me.LabelSp120.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp120.Location = New System.Drawing.Point(173, 93)
        Me.LabelSp120.Name = "LabelSp120"
        Me.LabelSp120.Size = New System.Drawing.Size(60, 15)
        Me.LabelSp120.TabIndex = 132
        Me.LabelSp120.Text = "FillColorB"
        '
        'LabelSp119
        '
        Me.LabelSp119.AutoSize = True
        Me.LabelSp119.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp119.Location = New System.Drawing.Point(173, 66)
        Me.LabelSp119.Name = "LabelSp119"
        Me.LabelSp119.Size = New System.Drawing.Size(59, 15)
        Me.LabelSp119.TabIndex = 131
        Me.LabelSp119.Text = "FillColorA"
        '
        'LabelSp125
        '
        Me.LabelSp125.AutoSize = True
        Me.LabelSp125.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp125.Location = New System.Drawing.Point(7, 175)
        Me.LabelSp125.Name = "LabelSp125"
        Me.LabelSp125.Size = New System.Drawing.Size(84, 15)
        Me.LabelSp125.TabIndex = 136
        Me.LabelSp125.Text = "FillTypeLinear"
        '
        'LabelSp123
        '
        Me.LabelSp123.AutoSize = True
        Me.LabelSp123.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp123.Location = New System.Drawing.Point(7, 153)
        Me.LabelSp123.Name = "LabelSp123"
        Me.LabelSp123.Size = New System.Drawing.Size(49, 15)
        Me.LabelSp123.TabIndex = 134
        Me.LabelSp123.Text = "FillType"
        '
        'LabelSp118
        '
        Me.LabelSp118.AutoSize = True
        Me.LabelSp118.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp118.Location = New System.Drawing.Point(173, 39)
        Me.LabelSp118.Name = "LabelSp118"
        Me.LabelSp118.Size = New System.Drawing.Size(52, 15)
        Me.LabelSp118.TabIndex = 130
        Me.LabelSp118.Text = "FillColor"
        '
        'lblFillColorC
        '
        Me.lblFillColorC.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.lblFillColorC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColorC.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblFillColorC.Location = New System.Drawing.Point(249, 113)
        Me.lblFillColorC.Name = "lblFillColorC"
        Me.lblFillColorC.Size = New System.Drawing.Size(27, 25)
        Me.lblFillColorC.StatusBarText.StatusBarText = Nothing
        Me.lblFillColorC.TabIndex = 81
        '
        'lblFillColorB
        '
        Me.lblFillColorB.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.lblFillColorB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColorB.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblFillColorB.Location = New System.Drawing.Point(249, 87)
        Me.lblFillColorB.Name = "lblFillColorB"
        Me.lblFillColorB.Size = New System.Drawing.Size(27, 25)
        Me.lblFillColorB.StatusBarText.StatusBarText = Nothing
        Me.lblFillColorB.TabIndex = 80
        '
        'lblFillColorA
        '
        Me.lblFillColorA.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.lblFillColorA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColorA.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblFillColorA.Location = New System.Drawing.Point(249, 61)
        Me.lblFillColorA.Name = "lblFillColorA"
        Me.lblFillColorA.Size = New System.Drawing.Size(27, 25)
        Me.lblFillColorA.StatusBarText.StatusBarText = Nothing
        Me.lblFillColorA.TabIndex = 79
        '
        'lblFillColor
        '
        Me.lblFillColor.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.lblFillColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColor.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblFillColor.Location = New System.Drawing.Point(249, 33)
        Me.lblFillColor.Name = "lblFillColor"
        Me.lblFillColor.Size = New System.Drawing.Size(27, 25)
        Me.lblFillColor.StatusBarText.StatusBarText = Nothing
        Me.lblFillColor.TabIndex = 78
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Location = New System.Drawing.Point(9, 34)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(149, 98)
        Me.PictureBox4.TabIndex = 133
        Me.PictureBox4.TabStop = False
        '
        'grpWallpaper1
        '
        Me.grpWallpaper1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpWallpaper1.BackColorOfGp = System.Drawing.Color.White
        Me.grpWallpaper1.Controls.Add(Me.GuiWallPaper2)
        Me.grpWallpaper1.Controls.Add(Me.LabelSp21)
        Me.grpWallpaper1.Controls.Add(Me.LabelSp22)
        Me.grpWallpaper1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpWallpaper1.GrpOptions.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.grpWallpaper1.GrpOptions.Border.Color = System.Drawing.Color.RoyalBlue
        Me.grpWallpaper1.GrpOptions.CaptionAlign = HisabSys.eGrpBoxCaptionAlign.Center
        Me.grpWallpaper1.GrpOptions.CaptionColor = System.Drawing.Color.Yellow
        Me.grpWallpaper1.GrpOptions.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.GrpOptions.FillColor.FillColorA = System.Drawing.Color.DodgerBlue
        Me.grpWallpaper1.GrpOptions.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.ApplyMe = True
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorA = System.Drawing.Color.DarkKhaki
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorB = System.Drawing.Color.DarkKhaki
        Blends5.iColor = New System.Drawing.Color() {System.Drawing.Color.DarkKhaki, System.Drawing.Color.DarkKhaki, System.Drawing.Color.Olive}
        Blends5.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorBlend = Blends5
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorC = System.Drawing.Color.Olive
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FocalPoints = FocalPoints5
        Me.grpWallpaper1.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.Location = New System.Drawing.Point(879, 228)
        Me.grpWallpaper1.Name = "grpWallpaper1"
        Me.grpWallpaper1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.grpWallpaper1.Size = New System.Drawing.Size(285, 188)
        Me.grpWallpaper1.TabIndex = 72
        Me.grpWallpaper1.TabStop = False
        Me.grpWallpaper1.Text = "Wallpaper (Default)"
        '
        'GuiWallPaper2
        '
        Me.GuiWallPaper2.BackColor = System.Drawing.Color.Transparent
        Me.GuiWallPaper2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GuiWallPaper2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GuiWallPaper2.Location = New System.Drawing.Point(84, 28)
        Me.GuiWallPaper2.Name = "GuiWallPaper2"
        Me.GuiWallPaper2.Size = New System.Drawing.Size(174, 114)
        Me.GuiWallPaper2.TabIndex = 182
        '
        'LabelSp21
        '
        Me.LabelSp21.BackColor = System.Drawing.Color.White
        Me.LabelSp21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp21.Cursor = System.Windows.Forms.Cursors.No
        Me.LabelSp21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp21.Location = New System.Drawing.Point(104, 151)
        Me.LabelSp21.Name = "LabelSp21"
        Me.LabelSp21.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp21.TabIndex = 126
        Me.LabelSp21.Text = "LabelSp21"
        '
        'LabelSp22
        '
        Me.LabelSp22.AutoSize = True
        Me.LabelSp22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp22.Location = New System.Drawing.Point(9, 154)
        Me.LabelSp22.Name = "LabelSp22"
        Me.LabelSp22.Size = New System.Drawing.Size(62, 15)
        Me.LabelSp22.TabIndex = 125
        Me.LabelSp22.Text = "File name"
        '
        'TabConfig
        '
        Me.TabConfig.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TabConfig.Controls.Add(Me.LabelSp24)
        Me.TabConfig.Controls.Add(Me.TxtBoxHint11)
        Me.TabConfig.Controls.Add(Me.LabelSp20)
        Me.TabConfig.Controls.Add(Me.TxtBoxHint10)
        Me.TabConfig.Controls.Add(Me.TxtBoxHint9)
        Me.TabConfig.Controls.Add(Me.LabelSp6)
        Me.TabConfig.Controls.Add(Me.TxtBox1)
        Me.TabConfig.Controls.Add(Me.btnCode2)
        Me.TabConfig.Controls.Add(Me.WallpaperOn)
        Me.TabConfig.Controls.Add(Me.WallBackColorsOn)
        Me.TabConfig.Controls.Add(Me.EnableVisualStyles)
        Me.TabConfig.Controls.Add(Me.LabelSp67)
        Me.TabConfig.Controls.Add(Me.LabelSp65)
        Me.TabConfig.Controls.Add(Me.LabelSp57)
        Me.TabConfig.Location = New System.Drawing.Point(4, 39)
        Me.TabConfig.Name = "TabConfig"
        Me.TabConfig.Size = New System.Drawing.Size(1178, 592)
        Me.TabConfig.TabIndex = 4
        Me.TabConfig.Text = "Level 3 [Project]"
        '
        'TxtBoxHint11
        '
        Me.TxtBoxHint11.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint11.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint11.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint11.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint11.HintDetails.HintText = "Main Module name"
        Me.TxtBoxHint11.Location = New System.Drawing.Point(153, 136)
        Me.TxtBoxHint11.Name = "TxtBoxHint11"
        Me.TxtBoxHint11.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint11.TabIndex = 280
        Me.TxtBoxHint11.Text = "ModuleMain1"
        '
        'LabelSp20
        '
        Me.LabelSp20.AutoSize = True
        Me.LabelSp20.Location = New System.Drawing.Point(26, 140)
        Me.LabelSp20.Name = "LabelSp20"
        Me.LabelSp20.Size = New System.Drawing.Size(86, 16)
        Me.LabelSp20.TabIndex = 279
        Me.LabelSp20.Text = "Module Name"
        '
        'TxtBoxHint10
        '
        Me.TxtBoxHint10.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint10.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint10.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint10.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint10.EntryValidity.Required = True
        Me.TxtBoxHint10.HintDetails.HintText = "MainForm name"
        Me.TxtBoxHint10.Location = New System.Drawing.Point(153, 110)
        Me.TxtBoxHint10.Name = "TxtBoxHint10"
        Me.TxtBoxHint10.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint10.TabIndex = 278
        Me.TxtBoxHint10.Text = "YourMainForm"
        '
        'TxtBoxHint9
        '
        Me.TxtBoxHint9.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint9.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint9.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint9.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint9.EntryValidity.Required = True
        Me.TxtBoxHint9.HintDetails.HintText = "Your Project Name"
        Me.TxtBoxHint9.Location = New System.Drawing.Point(153, 34)
        Me.TxtBoxHint9.Name = "TxtBoxHint9"
        Me.TxtBoxHint9.Size = New System.Drawing.Size(150, 23)
        Me.TxtBoxHint9.TabIndex = 277
        Me.TxtBoxHint9.Text = "Your2ndProject"
        '
        'LabelSp6
        '
        Me.LabelSp6.AutoSize = True
        Me.LabelSp6.Location = New System.Drawing.Point(26, 34)
        Me.LabelSp6.Name = "LabelSp6"
        Me.LabelSp6.Size = New System.Drawing.Size(85, 16)
        Me.LabelSp6.TabIndex = 276
        Me.LabelSp6.Text = "Project Name"
        '
        'TxtBox1
        '
        Me.TxtBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Location = New System.Drawing.Point(377, 50)
        Me.TxtBox1.Multiline = True
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.ReadOnly = True
        Me.TxtBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox1.Size = New System.Drawing.Size(776, 530)
        Me.TxtBox1.TabIndex = 275
        '
        'btnCode2
        '
        Me.btnCode2.BackColor = System.Drawing.Color.White
        Me.btnCode2.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnCode2.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCode2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCode2.ForeColor = System.Drawing.Color.White
        Me.btnCode2.ImageIndex = 0
        Me.btnCode2.IsClicked = False
        Me.btnCode2.Location = New System.Drawing.Point(377, 20)
        Me.btnCode2.Name = "btnCode2"
        Me.btnCode2.Size = New System.Drawing.Size(82, 24)
        Me.btnCode2.TabIndex = 274
        Me.btnCode2.Text = "Create Code"
        Me.btnCode2.UseVisualStyleBackColor = False
        '
        'WallpaperOn
        '
        Me.WallpaperOn.BackColor = System.Drawing.Color.Transparent
        Me.WallpaperOn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.WallpaperOn.Checked = True
        Me.WallpaperOn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WallpaperOn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.WallpaperOn.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.WallpaperOn.Location = New System.Drawing.Point(26, 272)
        Me.WallpaperOn.Name = "WallpaperOn"
        Me.WallpaperOn.Size = New System.Drawing.Size(152, 20)
        Me.WallpaperOn.TabIndex = 194
        Me.WallpaperOn.Text = "WallpaperOn"
        Me.WallpaperOn.TextForNormal = "WallpaperOn"
        Me.WallpaperOn.UseVisualStyleBackColor = False
        '
        'WallBackColorsOn
        '
        Me.WallBackColorsOn.BackColor = System.Drawing.Color.Transparent
        Me.WallBackColorsOn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.WallBackColorsOn.Checked = True
        Me.WallBackColorsOn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WallBackColorsOn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.WallBackColorsOn.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.WallBackColorsOn.Location = New System.Drawing.Point(26, 298)
        Me.WallBackColorsOn.Name = "WallBackColorsOn"
        Me.WallBackColorsOn.Size = New System.Drawing.Size(152, 20)
        Me.WallBackColorsOn.TabIndex = 193
        Me.WallBackColorsOn.Text = "WallBackColorsOn"
        Me.WallBackColorsOn.TextForNormal = "WallBackColorsOn"
        Me.WallBackColorsOn.UseVisualStyleBackColor = False
        '
        'EnableVisualStyles
        '
        Me.EnableVisualStyles.BackColor = System.Drawing.Color.Transparent
        Me.EnableVisualStyles.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EnableVisualStyles.Checked = True
        Me.EnableVisualStyles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnableVisualStyles.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.EnableVisualStyles.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.EnableVisualStyles.Location = New System.Drawing.Point(26, 235)
        Me.EnableVisualStyles.Name = "EnableVisualStyles"
        Me.EnableVisualStyles.Size = New System.Drawing.Size(152, 20)
        Me.EnableVisualStyles.TabIndex = 191
        Me.EnableVisualStyles.Text = "EnableVisualStyles"
        Me.EnableVisualStyles.TextForNormal = "EnableVisualStyles"
        Me.EnableVisualStyles.UseVisualStyleBackColor = False
        '
        'LabelSp67
        '
        Me.LabelSp67.AutoSize = True
        Me.LabelSp67.Location = New System.Drawing.Point(26, 110)
        Me.LabelSp67.Name = "LabelSp67"
        Me.LabelSp67.Size = New System.Drawing.Size(106, 16)
        Me.LabelSp67.TabIndex = 126
        Me.LabelSp67.Text = "Main Form Name"
        '
        'LabelSp65
        '
        Me.LabelSp65.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp65.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp65.Location = New System.Drawing.Point(5, 85)
        Me.LabelSp65.Name = "LabelSp65"
        Me.LabelSp65.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp65.TabIndex = 125
        Me.LabelSp65.Text = "3rd Level Project"
        '
        'LabelSp57
        '
        Me.LabelSp57.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp57.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp57.Location = New System.Drawing.Point(5, 10)
        Me.LabelSp57.Name = "LabelSp57"
        Me.LabelSp57.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp57.TabIndex = 116
        Me.LabelSp57.Text = "2nd Level Project"
        '
        'LabelSp24
        '
        Me.LabelSp24.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp24.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp24.Location = New System.Drawing.Point(5, 196)
        Me.LabelSp24.Name = "LabelSp24"
        Me.LabelSp24.Size = New System.Drawing.Size(298, 20)
        Me.LabelSp24.TabIndex = 281
        Me.LabelSp24.Text = "Visual Effects"
        '
        'TxtBoxNum2
        '
        Me.TxtBoxNum2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxNum2.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxNum2.EntryNumber.AllowNegative = False
        Me.TxtBoxNum2.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.TxtBoxNum2.Location = New System.Drawing.Point(141, 422)
        Me.TxtBoxNum2.Name = "TxtBoxNum2"
        Me.TxtBoxNum2.Size = New System.Drawing.Size(144, 23)
        Me.TxtBoxNum2.TabIndex = 262
        '
        'LabelSp25
        '
        Me.LabelSp25.AutoSize = True
        Me.LabelSp25.Location = New System.Drawing.Point(26, 424)
        Me.LabelSp25.Name = "LabelSp25"
        Me.LabelSp25.Size = New System.Drawing.Size(109, 16)
        Me.LabelSp25.TabIndex = 293
        Me.LabelSp25.Text = "Phone (e.g. SMS)"
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Purple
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
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfig"
        Me.Opacity = 1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAppServer5"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.TbControl1, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbControl1.ResumeLayout(False)
        Me.tabPgSystemData.ResumeLayout(False)
        Me.tabPgSystemData.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.grpBackcolor1.ResumeLayout(False)
        Me.grpBackcolor1.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWallpaper1.ResumeLayout(False)
        Me.grpWallpaper1.PerformLayout()
        Me.TabConfig.ResumeLayout(False)
        Me.TabConfig.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
