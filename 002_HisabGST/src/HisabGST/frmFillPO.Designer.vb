Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFillPO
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel1 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel2 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter2 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat5 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat6 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat7 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat8 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFillPO))
        Me.txtGrossAmount = New HisabSys.Controls.TxtBoxNum()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.txtDays = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.dgvPurchaseOrder = New HisabSys.Controls.DataGridView()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.btnSaveDetails = New HisabSys.Controls.CButton()
        Me.btnFillItems = New HisabSys.Controls.CButton()
        Me.btnCalculate = New HisabSys.Controls.CButton()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.cboMFG = New HisabSys.Controls.CboBox()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.cboBasis = New HisabSys.Controls.CboBox()
        Me.chkFullItem = New System.Windows.Forms.CheckBox()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        CType(Me.dgvPurchaseOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtGrossAmount
        '
        Me.txtGrossAmount.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossAmount.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtGrossAmount.Enabled = False
        Me.txtGrossAmount.EntryNumber.DecimalLength = 2
        Me.txtGrossAmount.EntryValidity.ShowErrorIcon = False
        Me.txtGrossAmount.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtGrossAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossAmount.Location = New System.Drawing.Point(817, 453)
        Me.txtGrossAmount.Name = "txtGrossAmount"
        Me.txtGrossAmount.NextKey = HisabSys.eNextByTab.Auto
        Me.txtGrossAmount.ReadOnly = True
        Me.txtGrossAmount.Size = New System.Drawing.Size(135, 29)
        Me.txtGrossAmount.StatusBarText.StatusBarText = Nothing
        Me.txtGrossAmount.TabIndex = 11
        Me.txtGrossAmount.Text = "0.00"
        Me.txtGrossAmount.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtGrossAmount.VfpLike = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(170, 24)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Sales Basis on Last"
        '
        'txtDays
        '
        Me.txtDays.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDays.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDays.EntryValidity.ShowErrorIcon = False
        Me.txtDays.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDays.IsChangedByDesigner = True
        Me.txtDays.Location = New System.Drawing.Point(201, 11)
        Me.txtDays.Name = "txtDays"
        Me.txtDays.NextKey = HisabSys.eNextByTab.Single
        Me.txtDays.Size = New System.Drawing.Size(56, 29)
        Me.txtDays.StatusBarText.StatusBarText = Nothing
        Me.txtDays.TabIndex = 4
        Me.txtDays.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtDays.VfpLike = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(262, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 24)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Days"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(681, 456)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 24)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Gross Amount"
        '
        'dgvPurchaseOrder
        '
        Me.dgvPurchaseOrder._RayDefaultState = False
        Me.dgvPurchaseOrder.AllowUserToAddRows = False
        Me.dgvPurchaseOrder.AlternateForeColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPurchaseOrder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPurchaseOrder.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.ColImagesArray = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPurchaseOrder.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPurchaseOrder.ColumnHeadersHeight = 23
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPurchaseOrder.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPurchaseOrder.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel1.BooleanFieldToFullRow = False
        ToExcel1.PromptForCompletion = True
        ToExcel1.PromptForSaveFile = False
        ToExcel1.SubTitle = ""
        ToExcel1.Title = ""
        ToExcel1.TransitToFullRow = False
        Me.dgvPurchaseOrder.ExcelOptions = ToExcel1
        Me.dgvPurchaseOrder.Location = New System.Drawing.Point(12, 57)
        Me.dgvPurchaseOrder.Name = "dgvPurchaseOrder"
        DGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter1.DocName = Nothing
        DGVPrinter1.Footer = Nothing
        DGVPrinter1.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.FooterColor = System.Drawing.Color.Black
        DGVPrinter1.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.FooterFormat = StringFormat1
        DGVPrinter1.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.FooterSpacing = 0!
        DGVPrinter1.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter1.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.HeaderColorCustom = False
        DGVPrinter1.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter1.KeepRowsTogether = True
        DGVPrinter1.Owner = Nothing
        DGVPrinter1.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter1.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter1.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat2.Alignment = System.Drawing.StringAlignment.Far
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.PageNumberFormat = StringFormat2
        DGVPrinter1.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.PageNumberInHeader = False
        DGVPrinter1.PageNumberOnSeparateLine = False
        DGVPrinter1.PageNumbers = True
        DGVPrinter1.PageSeparator = " of "
        DGVPrinter1.PageText = "Page "
        DGVPrinter1.PartText = " - Part "
        DGVPrinter1.PorportionalColumns = False
        DGVPrinter1.PreviewDialog = Nothing
        DGVPrinter1.PreviewDialogIcon = Nothing
        DGVPrinter1.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter1.PreviewZoom = HisabSys.ePreviewZoom.Auto
        DGVPrinter1.PrintColumnHeaders = Nothing
        DGVPrinter1.PrinterName = Nothing
        DGVPrinter1.PrintFooter = True
        DGVPrinter1.PrintHeader = True
        DGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter1.PrintPreviewZoom = 1.0R
        DGVPrinter1.PrintRowHeaders = New Boolean?(False)
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter1.RowHeaderCellStyle = Nothing
        DGVPrinter1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.CellHeight
        DGVPrinter1.ShowTotalPageNumber = False
        DGVPrinter1.SkipColumns = ""
        DGVPrinter1.SubTitle = Nothing
        DGVPrinter1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter1.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.SubTitleFormat = StringFormat3
        DGVPrinter1.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.SubTitleSpacing = 0!
        DGVPrinter1.SummryPanel = Nothing
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Center
        DGVPrinter1.Title = Nothing
        DGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.TitleColor = System.Drawing.Color.Black
        DGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.TitleFormat = StringFormat4
        DGVPrinter1.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.TitleSpacing = 0!
        Me.dgvPurchaseOrder.PrintOptions = DGVPrinter1
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPurchaseOrder.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvPurchaseOrder.RowHeadersWidth = 41
        Me.dgvPurchaseOrder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPurchaseOrder.ShowRecPosition = Me.Label2
        Me.dgvPurchaseOrder.Size = New System.Drawing.Size(1087, 221)
        Me.dgvPurchaseOrder.SumColumns = Nothing
        Me.dgvPurchaseOrder.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.TabIndex = 37
        Me.dgvPurchaseOrder.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(554, 456)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 46
        '
        'btnSaveDetails
        '
        Me.btnSaveDetails.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSaveDetails.Border.Color = System.Drawing.Color.DimGray
        Me.btnSaveDetails.Border.ModeOn = True
        Me.btnSaveDetails.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSaveDetails.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnSaveDetails.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnSaveDetails.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSaveDetails.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnSaveDetails.ForeColor = System.Drawing.Color.Black
        Me.btnSaveDetails.ImageIndex = 0
        Me.btnSaveDetails.IsClicked = False
        Me.btnSaveDetails.Location = New System.Drawing.Point(255, 451)
        Me.btnSaveDetails.Name = "btnSaveDetails"
        Me.btnSaveDetails.Size = New System.Drawing.Size(118, 37)
        Me.btnSaveDetails.TabIndex = 40
        Me.btnSaveDetails.Text = "Save Details"
        Me.btnSaveDetails.UseVisualStyleBackColor = True
        '
        'btnFillItems
        '
        Me.btnFillItems.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnFillItems.Location = New System.Drawing.Point(14, 451)
        Me.btnFillItems.Name = "btnFillItems"
        Me.btnFillItems.Size = New System.Drawing.Size(119, 37)
        Me.btnFillItems.TabIndex = 38
        Me.btnFillItems.Text = "Fill Items"
        Me.btnFillItems.UseVisualStyleBackColor = True
        '
        'btnCalculate
        '
        Me.btnCalculate.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnCalculate.Border.Color = System.Drawing.Color.DimGray
        Me.btnCalculate.Border.ModeOn = True
        Me.btnCalculate.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCalculate.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnCalculate.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnCalculate.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCalculate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalculate.ForeColor = System.Drawing.Color.Black
        Me.btnCalculate.ImageIndex = 0
        Me.btnCalculate.IsClicked = False
        Me.btnCalculate.Location = New System.Drawing.Point(139, 451)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(110, 37)
        Me.btnCalculate.TabIndex = 39
        Me.btnCalculate.Text = "Calculate"
        Me.btnCalculate.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(334, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 24)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "MFG"
        '
        'cboMFG
        '
        Me.cboMFG.DataFillProperty.Sql = Nothing
        Me.cboMFG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboMFG.EntryValidity.ShowErrorIcon = False
        Me.cboMFG.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMFG.IntegralHeight = False
        Me.cboMFG.IsChangedByDesigner = True
        Me.cboMFG.Location = New System.Drawing.Point(392, 10)
        Me.cboMFG.Name = "cboMFG"
        Me.cboMFG.Size = New System.Drawing.Size(375, 30)
        Me.cboMFG.TabIndex = 43
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnExit.Location = New System.Drawing.Point(973, 449)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 45
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(782, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 24)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Based on"
        '
        'cboBasis
        '
        Me.cboBasis.DataFillProperty.Sql = Nothing
        Me.cboBasis.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBasis.EntryValidity.ShowErrorIcon = False
        Me.cboBasis.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBasis.IntegralHeight = False
        Me.cboBasis.IsChangedByDesigner = True
        Me.cboBasis.Items.AddRange(New Object() {"Only Current Year", "Both Current & Previous"})
        Me.cboBasis.Location = New System.Drawing.Point(878, 11)
        Me.cboBasis.Name = "cboBasis"
        Me.cboBasis.Size = New System.Drawing.Size(187, 30)
        Me.cboBasis.TabIndex = 43
        '
        'chkFullItem
        '
        Me.chkFullItem.AutoSize = True
        Me.chkFullItem.BackColor = System.Drawing.Color.Transparent
        Me.chkFullItem.Location = New System.Drawing.Point(453, 463)
        Me.chkFullItem.Name = "chkFullItem"
        Me.chkFullItem.Size = New System.Drawing.Size(84, 17)
        Me.chkFullItem.TabIndex = 47
        Me.chkFullItem.Text = "Full Item List"
        Me.chkFullItem.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColImagesArray = Nothing
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView1.ColumnHeadersHeight = 23
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel2.BooleanFieldToFullRow = False
        ToExcel2.PromptForCompletion = True
        ToExcel2.PromptForSaveFile = False
        ToExcel2.SubTitle = ""
        ToExcel2.Title = ""
        ToExcel2.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel2
        Me.DataGridView1.Location = New System.Drawing.Point(12, 284)
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter2.DocName = Nothing
        DGVPrinter2.Footer = Nothing
        DGVPrinter2.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.FooterColor = System.Drawing.Color.Black
        DGVPrinter2.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat5.Alignment = System.Drawing.StringAlignment.Center
        StringFormat5.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat5.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat5.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat5.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.FooterFormat = StringFormat5
        DGVPrinter2.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.FooterSpacing = 0!
        DGVPrinter2.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter2.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.HeaderColorCustom = False
        DGVPrinter2.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter2.KeepRowsTogether = True
        DGVPrinter2.Owner = Nothing
        DGVPrinter2.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter2.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter2.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat6.Alignment = System.Drawing.StringAlignment.Far
        StringFormat6.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat6.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat6.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat6.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.PageNumberFormat = StringFormat6
        DGVPrinter2.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.PageNumberInHeader = False
        DGVPrinter2.PageNumberOnSeparateLine = False
        DGVPrinter2.PageNumbers = True
        DGVPrinter2.PageSeparator = " of "
        DGVPrinter2.PageText = "Page "
        DGVPrinter2.PartText = " - Part "
        DGVPrinter2.PorportionalColumns = False
        DGVPrinter2.PreviewDialog = Nothing
        DGVPrinter2.PreviewDialogIcon = Nothing
        DGVPrinter2.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter2.PreviewZoom = HisabSys.ePreviewZoom.Auto
        DGVPrinter2.PrintColumnHeaders = Nothing
        DGVPrinter2.PrinterName = Nothing
        DGVPrinter2.PrintFooter = True
        DGVPrinter2.PrintHeader = True
        DGVPrinter2.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter2.PrintPreviewZoom = 1.0R
        DGVPrinter2.PrintRowHeaders = New Boolean?(False)
        DGVPrinter2.PrintSummary = False
        DGVPrinter2.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter2.RowHeaderCellStyle = Nothing
        DGVPrinter2.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.CellHeight
        DGVPrinter2.ShowTotalPageNumber = False
        DGVPrinter2.SkipColumns = ""
        DGVPrinter2.SubTitle = Nothing
        DGVPrinter2.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter2.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat7.Alignment = System.Drawing.StringAlignment.Center
        StringFormat7.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat7.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat7.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat7.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.SubTitleFormat = StringFormat7
        DGVPrinter2.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.SubTitleSpacing = 0!
        DGVPrinter2.SummryPanel = Nothing
        DGVPrinter2.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Center
        DGVPrinter2.Title = Nothing
        DGVPrinter2.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.TitleColor = System.Drawing.Color.Black
        DGVPrinter2.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat8.Alignment = System.Drawing.StringAlignment.Center
        StringFormat8.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat8.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat8.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat8.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.TitleFormat = StringFormat8
        DGVPrinter2.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
        Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.TitleSpacing = 0!
        Me.DataGridView1.PrintOptions = DGVPrinter2
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.RowHeadersWidth = 41
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(1087, 159)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 48
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'frmFillPO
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
        Me.ClientSize = New System.Drawing.Size(1111, 494)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.chkFullItem)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboBasis)
        Me.Controls.Add(Me.cboMFG)
        Me.Controls.Add(Me.btnSaveDetails)
        Me.Controls.Add(Me.btnFillItems)
        Me.Controls.Add(Me.btnCalculate)
        Me.Controls.Add(Me.dgvPurchaseOrder)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDays)
        Me.Controls.Add(Me.txtGrossAmount)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFillPO"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase Order"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtGrossAmount, 0)
        Me.Controls.SetChildIndex(Me.txtDays, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.dgvPurchaseOrder, 0)
        Me.Controls.SetChildIndex(Me.btnCalculate, 0)
        Me.Controls.SetChildIndex(Me.btnFillItems, 0)
        Me.Controls.SetChildIndex(Me.btnSaveDetails, 0)
        Me.Controls.SetChildIndex(Me.cboMFG, 0)
        Me.Controls.SetChildIndex(Me.cboBasis, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.chkFullItem, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        CType(Me.dgvPurchaseOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtGrossAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtDays As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents dgvPurchaseOrder As HisabSys.Controls.DataGridView
    Friend WithEvents btnSaveDetails As HisabSys.Controls.CButton
    Friend WithEvents btnFillItems As HisabSys.Controls.CButton
    Friend WithEvents btnCalculate As HisabSys.Controls.CButton
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents cboMFG As HisabSys.Controls.CboBox
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents cboBasis As HisabSys.Controls.CboBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents chkFullItem As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
End Class
End Namespace
