Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManufactItems
    Inherits HisabSys.oFormBase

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel3 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter3 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat9 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat10 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat11 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat12 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManufactItems))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.txtNM = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.cboUnit = New HisabSys.Controls.CboBox()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.cboTaxType = New HisabSys.Controls.CboBox()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtRate = New HisabSys.Controls.TxtBoxNum()
        Me.lblItemNo = New HisabSys.Controls.LabelSp()
        Me.txtHSN = New HisabSys.Controls.TxtBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.btnFillItems = New HisabSys.Controls.CButton()
        Me.btnDetails = New HisabSys.Controls.CButton()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.txtNM
        Me.oAEM1.FocusForEdit = Me.txtNM
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNM.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNM.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(650, 26)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(394, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(503, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Name"
        '
        'cboUnit
        '
        Me.cboUnit.DataFillProperty.Sql = Nothing
        Me.cboUnit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnit.IntegralHeight = False
        Me.cboUnit.Location = New System.Drawing.Point(651, 131)
        Me.cboUnit.MaxDropDownItems = 4
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(241, 30)
        Me.cboUnit.TabIndex = 3
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.ForeColor = System.Drawing.Color.Maroon
        Me.lblUnit.Location = New System.Drawing.Point(503, 130)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(46, 24)
        Me.lblUnit.TabIndex = 11
        Me.lblUnit.Text = "Unit"
        '
        'cboTaxType
        '
        Me.cboTaxType.DataFillProperty.Sql = Nothing
        Me.cboTaxType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTaxType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTaxType.IntegralHeight = False
        Me.cboTaxType.Location = New System.Drawing.Point(650, 167)
        Me.cboTaxType.MaxDropDownItems = 3
        Me.cboTaxType.Name = "cboTaxType"
        Me.cboTaxType.Size = New System.Drawing.Size(242, 30)
        Me.cboTaxType.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(503, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 24)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "TAX %"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(624, 319)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 7
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Controls.Add(Me.btnExit)
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnEdit)
        Me.Panel2.Controls.Add(Me.btnAdd)
        Me.Panel2.Controls.Add(Me.btnPrint)
        Me.Panel2.Controls.Add(Me.btnFind)
        Me.Panel2.Location = New System.Drawing.Point(505, 271)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(541, 37)
        Me.Panel2.TabIndex = 6
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 9
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnAdd.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdd.Border.ModeOn = True
        Me.btnAdd.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(92, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFind.Border.Color = System.Drawing.Color.DimGray
        Me.btnFind.Border.ModeOn = True
        Me.btnFind.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFind.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFind.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFind.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFind.ForeColor = System.Drawing.Color.Black
        Me.btnFind.ImageIndex = 0
        Me.btnFind.IsClicked = False
        Me.btnFind.Location = New System.Drawing.Point(2, 2)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(87, 33)
        Me.btnFind.TabIndex = 0
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(503, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 24)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Rate"
        '
        'txtRate
        '
        Me.txtRate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtRate.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtRate.EntryNumber.DecimalLength = CType(1, Short)
        Me.txtRate.EntryValidity.ShowErrorIcon = False
        Me.txtRate.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRate.Location = New System.Drawing.Point(651, 97)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.NextKey = HisabSys.eNextByTab.Auto
        Me.txtRate.Size = New System.Drawing.Size(103, 29)
        Me.txtRate.StatusBarText.StatusBarText = Nothing
        Me.txtRate.TabIndex = 2
        Me.txtRate.Text = "0.0"
        Me.txtRate.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtRate.VfpLike = True
        '
        'lblItemNo
        '
        Me.lblItemNo.AutoSize = True
        Me.lblItemNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemNo.Location = New System.Drawing.Point(503, 57)
        Me.lblItemNo.Name = "lblItemNo"
        Me.lblItemNo.Size = New System.Drawing.Size(50, 24)
        Me.lblItemNo.TabIndex = 9
        Me.lblItemNo.Text = "HSN"
        '
        'txtHSN
        '
        Me.txtHSN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHSN.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtHSN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHSN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHSN.Location = New System.Drawing.Point(651, 61)
        Me.txtHSN.Name = "txtHSN"
        Me.txtHSN.Size = New System.Drawing.Size(162, 29)
        Me.txtHSN.StatusBarText.StatusBarText = Nothing
        Me.txtHSN.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(503, 203)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 24)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "CESS%"
        '
        'txtCessPercent
        '
        Me.txtCessPercent.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCessPercent.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtCessPercent.EntryNumber.DecimalLength = CType(1, Short)
        Me.txtCessPercent.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtCessPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCessPercent.IsChangedByDesigner = True
        Me.txtCessPercent.Location = New System.Drawing.Point(650, 203)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.NextKey = HisabSys.eNextByTab.Auto
        Me.txtCessPercent.Size = New System.Drawing.Size(104, 29)
        Me.txtCessPercent.StatusBarText.StatusBarText = Nothing
        Me.txtCessPercent.TabIndex = 5
        Me.txtCessPercent.Text = "0.0"
        Me.txtCessPercent.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtCessPercent.VfpLike = True
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.LightGray
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle44.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle44.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle44.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle44.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle44.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColHeades.DefaultCellStyle = DataGridViewCellStyle44
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColHeades.HeadersHeight = 23
        Me.DataGridView1.ColHeades.HeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColImagesArray = Nothing
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle44
        Me.DataGridView1.ColumnHeadersHeight = 23
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle45.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle45.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle45.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle45.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle45.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle45
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel3.BooleanFieldToFullRow = False
        ToExcel3.PromptForCompletion = True
        ToExcel3.PromptForSaveFile = False
        ToExcel3.SubTitle = ""
        ToExcel3.Title = ""
        ToExcel3.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel3
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter3.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter3.DocName = Nothing
        DGVPrinter3.Footer = Nothing
        DGVPrinter3.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.FooterColor = System.Drawing.Color.Black
        DGVPrinter3.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat9.Alignment = System.Drawing.StringAlignment.Center
        StringFormat9.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat9.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat9.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat9.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.FooterFormat = StringFormat9
        DGVPrinter3.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.FooterSpacing = 0!
        DGVPrinter3.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter3.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.HeaderColorCustom = False
        DGVPrinter3.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter3.KeepRowsTogether = True
        DGVPrinter3.Owner = Nothing
        DGVPrinter3.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter3.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter3.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat10.Alignment = System.Drawing.StringAlignment.Far
        StringFormat10.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat10.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat10.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat10.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.PageNumberFormat = StringFormat10
        DGVPrinter3.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.PageNumberInHeader = False
        DGVPrinter3.PageNumberOnSeparateLine = False
        DGVPrinter3.PageNumbers = True
        DGVPrinter3.PageSeparator = " of "
        DGVPrinter3.PageText = "Page "
        DGVPrinter3.PartText = " - Part "
        DGVPrinter3.PorportionalColumns = False
        DGVPrinter3.PreviewDialog = Nothing
        DGVPrinter3.PreviewDialogIcon = Nothing
        DGVPrinter3.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter3.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter3.PrintColumnHeaders = Nothing
        DGVPrinter3.PrinterName = Nothing
        DGVPrinter3.PrintFooter = True
        DGVPrinter3.PrintHeader = True
        DGVPrinter3.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter3.PrintPreviewZoom = 1.0R
        DGVPrinter3.PrintRowHeaders = New Boolean?(False)
        DGVPrinter3.PrintSummary = False
        DGVPrinter3.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter3.RowHeaderCellStyle = Nothing
        DGVPrinter3.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter3.ShowTotalPageNumber = False
        DGVPrinter3.SkipColumns = ""
        DGVPrinter3.SubTitle = Nothing
        DGVPrinter3.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter3.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat11.Alignment = System.Drawing.StringAlignment.Center
        StringFormat11.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat11.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat11.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat11.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.SubTitleFormat = StringFormat11
        DGVPrinter3.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.SubTitleSpacing = 0!
        DGVPrinter3.SummryPanel = Nothing
        DGVPrinter3.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter3.Title = Nothing
        DGVPrinter3.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.TitleColor = System.Drawing.Color.Black
        DGVPrinter3.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat12.Alignment = System.Drawing.StringAlignment.Center
        StringFormat12.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat12.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat12.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat12.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.TitleFormat = StringFormat12
        DGVPrinter3.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.TitleSpacing = 0!
        Me.DataGridView1.PrintOptions = DGVPrinter3
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle46.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle46.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle46.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle46.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle46
        Me.DataGridView1.RowHeadersWidth = 41
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowRecPosition = Me.LabelSp1
        Me.DataGridView1.Size = New System.Drawing.Size(456, 340)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 14
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(480, 328)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(25, 24)
        Me.LabelSp1.TabIndex = 40
        Me.LabelSp1.Text = "..."
        '
        'btnFillItems
        '
        Me.btnFillItems.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFillItems.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillItems.Border.ModeOn = True
        Me.btnFillItems.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFillItems.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnFillItems.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnFillItems.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFillItems.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnFillItems.ForeColor = System.Drawing.Color.Black
        Me.btnFillItems.ImageIndex = 0
        Me.btnFillItems.IsClicked = False
        Me.btnFillItems.Location = New System.Drawing.Point(925, 125)
        Me.btnFillItems.Name = "btnFillItems"
        Me.btnFillItems.Size = New System.Drawing.Size(119, 72)
        Me.btnFillItems.TabIndex = 39
        Me.btnFillItems.Text = "Fill Items"
        Me.btnFillItems.UseVisualStyleBackColor = True
        '
        'btnDetails
        '
        Me.btnDetails.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnDetails.Border.Color = System.Drawing.Color.DimGray
        Me.btnDetails.Border.ModeOn = True
        Me.btnDetails.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDetails.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnDetails.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnDetails.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDetails.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDetails.ForeColor = System.Drawing.Color.Black
        Me.btnDetails.ImageIndex = 0
        Me.btnDetails.IsClicked = False
        Me.btnDetails.Location = New System.Drawing.Point(522, 319)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(96, 30)
        Me.btnDetails.TabIndex = 41
        Me.btnDetails.Text = "Fill Items"
        Me.btnDetails.UseVisualStyleBackColor = True
        '
        'frmManufactItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(1054, 364)
        Me.Controls.Add(Me.btnDetails)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.btnFillItems)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.lblItemNo)
        Me.Controls.Add(Me.txtHSN)
        Me.Controls.Add(Me.txtRate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cboTaxType)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboUnit)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNM)
        Me.Controls.Add(Me.RecNavigator1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmManufactItems"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manufacturing Items"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lblUnit, 0)
        Me.Controls.SetChildIndex(Me.cboUnit, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.cboTaxType, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtRate, 0)
        Me.Controls.SetChildIndex(Me.txtHSN, 0)
        Me.Controls.SetChildIndex(Me.lblItemNo, 0)
        Me.Controls.SetChildIndex(Me.txtCessPercent, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.btnFillItems, 0)
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        Me.Controls.SetChildIndex(Me.btnDetails, 0)
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNM As HisabSys.Controls.TxtBox
    Friend WithEvents cboUnit As HisabSys.Controls.CboBox
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxType As HisabSys.Controls.CboBox
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblItemNo As HisabSys.Controls.LabelSp
    Friend WithEvents txtHSN As HisabSys.Controls.TxtBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents btnFillItems As HisabSys.Controls.CButton
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents btnDetails As HisabSys.Controls.CButton
End Class
End Namespace
