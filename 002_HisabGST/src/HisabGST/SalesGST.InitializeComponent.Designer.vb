Namespace HisabGST
Partial Class SalesGST
    Inherits HisabSys.oFormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SalesGST))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel1 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.txtName = New HisabSys.Controls.TxtBox()
        Me.btnDeAdjust = New HisabSys.Controls.xButton()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.btnCrSlip = New HisabSys.Controls.CButton()
        Me.btnPrintCrNote = New HisabSys.Controls.CButton()
        Me.btnAdj = New HisabSys.Controls.CButton()
        Me.txtAdjAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAdjustment = New HisabSys.Controls.TxtBox()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.btnCrNote = New HisabSys.Controls.CButton()
        Me.btnCustomer = New HisabSys.Controls.CButton()
        Me.btnCashbook = New HisabSys.Controls.CButton()
        Me.btnLedger = New HisabSys.Controls.CButton()
        Me.txtVAT = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtLessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtRoundOffAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtGrossSales = New HisabSys.Controls.TxtBoxNum()
        Me.txtDrAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtLessDescription = New HisabSys.Controls.TxtBox()
        Me.txtAddress = New HisabSys.Controls.TxtBox()
        Me.txtAddDescription = New HisabSys.Controls.TxtBox()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.btnOpenDetails = New HisabSys.Controls.xButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.cboRoute = New HisabSys.Controls.CboBox()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.txtCess = New HisabSys.Controls.TxtBoxNum()
        Me.lblApproval = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAdjust = New System.Windows.Forms.Label()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.lblRoute = New System.Windows.Forms.Label()
        Me.lblLedger = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.txttcs = New HisabSys.Controls.TxtBoxNum()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboCostCentre = New HisabSys.Controls.CboBox()
        Me.lblCostCentre = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtAddlCess = New HisabSys.Controls.TxtBoxNum()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.dtJournalDt
        Me.oAEM1.FocusForEdit = Me.txtName
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(0L)
        Me.dtJournalDt.EntryRange.DateMin = New Date(0L)
        Me.dtJournalDt.EntryValidity.Required = True
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(440, 5)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.Required = True
        Me.dtJournalDt.Size = New System.Drawing.Size(100, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 1
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.Value = "null"
        '
        'txtName
        '
        Me.txtName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtName.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtName.EntryRange.DateMax = New Date(0L)
        Me.txtName.EntryRange.DateMin = New Date(0L)
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtName.Location = New System.Drawing.Point(243, 394)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(489, 29)
        Me.txtName.StatusBarText.StatusBarText = Nothing
        Me.txtName.TabIndex = 5
        Me.txtName.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'btnDeAdjust
        '
        Me.btnDeAdjust.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnDeAdjust.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDeAdjust.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnDeAdjust.Corners.All = CType(2, Short)
        Me.btnDeAdjust.Corners.LowerLeft = CType(2, Short)
        Me.btnDeAdjust.Corners.LowerRight = CType(2, Short)
        Me.btnDeAdjust.Corners.UpperLeft = CType(2, Short)
        Me.btnDeAdjust.Corners.UpperRight = CType(2, Short)
        Me.btnDeAdjust.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDeAdjust.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDeAdjust.ForeColor = System.Drawing.Color.White
        Me.btnDeAdjust.Location = New System.Drawing.Point(708, 555)
        Me.btnDeAdjust.Name = "btnDeAdjust"
        Me.btnDeAdjust.Size = New System.Drawing.Size(25, 29)
        Me.btnDeAdjust.TabIndex = 95
        Me.btnDeAdjust.Text = "X"
        '
        'btnFilter
        '
        Me.btnFilter.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnFilter.Border.Color = System.Drawing.Color.DimGray
        Me.btnFilter.Border.ModeOn = True
        Me.btnFilter.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFilter.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFilter.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFilter.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFilter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilter.ForeColor = System.Drawing.Color.Black
        Me.btnFilter.ImageIndex = 0
        Me.btnFilter.IsClicked = False
        Me.btnFilter.Location = New System.Drawing.Point(10, 594)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(110, 27)
        Me.btnFilter.TabIndex = 94
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(148, 553)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(65, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 93
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowOn = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.ApplyCustom = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColHeades.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Maroon
        Me.DataGridView1.ColHeades.FillColor.FillColorA = System.Drawing.Color.DarkGreen
        Me.DataGridView1.ColHeades.FillColor.FillColorB = System.Drawing.Color.Yellow
        Me.DataGridView1.ColHeades.FillColor.FillColorC = System.Drawing.Color.Firebrick
        Me.DataGridView1.ColHeades.FillColor.FillType = HisabSys.eFillType.Solid
        Me.DataGridView1.ColHeades.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.DataGridView1.ColHeades.ForeColor = System.Drawing.Color.Black
        Me.DataGridView1.ColHeades.HeadersHeight = 23
        Me.DataGridView1.ColHeades.HeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColImagesArray = Nothing
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 23
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel1.BooleanFieldToFullRow = False
        ToExcel1.PromptForCompletion = True
        ToExcel1.PromptForSaveFile = False
        ToExcel1.SubTitle = ""
        ToExcel1.Title = ""
        ToExcel1.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel1
        Me.DataGridView1.Location = New System.Drawing.Point(10, 72)
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.Porportional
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
        DGVPrinter1.PrintRowHeaders = New System.Nullable(Of Boolean)(False)
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = ChrW(9)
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
        Me.DataGridView1.PrintOptions = DGVPrinter1
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersWidth = 40
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowHeades.HeadersWidth = 40
        Me.DataGridView1.RowHeades.RowNumbersOn = True
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(985, 316)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 77
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'btnCrSlip
        '
        Me.btnCrSlip.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCrSlip.Border.Color = System.Drawing.Color.DimGray
        Me.btnCrSlip.Border.ModeOn = True
        Me.btnCrSlip.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCrSlip.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnCrSlip.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnCrSlip.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCrSlip.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnCrSlip.ForeColor = System.Drawing.Color.Black
        Me.btnCrSlip.ImageIndex = 0
        Me.btnCrSlip.IsClicked = False
        Me.btnCrSlip.Location = New System.Drawing.Point(10, 563)
        Me.btnCrSlip.Name = "btnCrSlip"
        Me.btnCrSlip.Size = New System.Drawing.Size(110, 27)
        Me.btnCrSlip.TabIndex = 81
        Me.btnCrSlip.Text = "Print Cr. Sl&ip"
        Me.btnCrSlip.UseVisualStyleBackColor = True
        '
        'btnPrintCrNote
        '
        Me.btnPrintCrNote.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnPrintCrNote.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrintCrNote.Border.ModeOn = True
        Me.btnPrintCrNote.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrintCrNote.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnPrintCrNote.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnPrintCrNote.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrintCrNote.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrintCrNote.ForeColor = System.Drawing.Color.Black
        Me.btnPrintCrNote.ImageIndex = 0
        Me.btnPrintCrNote.IsClicked = False
        Me.btnPrintCrNote.Location = New System.Drawing.Point(10, 509)
        Me.btnPrintCrNote.Name = "btnPrintCrNote"
        Me.btnPrintCrNote.Size = New System.Drawing.Size(110, 26)
        Me.btnPrintCrNote.TabIndex = 79
        Me.btnPrintCrNote.Text = "Print Cr. Note"
        Me.btnPrintCrNote.UseVisualStyleBackColor = True
        '
        'btnAdj
        '
        Me.btnAdj.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnAdj.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdj.Border.ModeOn = True
        Me.btnAdj.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdj.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnAdj.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnAdj.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnAdj.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdj.ForeColor = System.Drawing.Color.Black
        Me.btnAdj.ImageIndex = 0
        Me.btnAdj.IsClicked = False
        Me.btnAdj.Location = New System.Drawing.Point(10, 537)
        Me.btnAdj.Name = "btnAdj"
        Me.btnAdj.Size = New System.Drawing.Size(110, 25)
        Me.btnAdj.TabIndex = 80
        Me.btnAdj.Text = "Adj. Cr. Note"
        Me.btnAdj.UseVisualStyleBackColor = True
        '
        'txtAdjAmt
        '
        Me.txtAdjAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAdjAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAdjAmt.Calculator.SupportOn = True
        Me.txtAdjAmt.EntryNumber.DecimalLength = 2
        Me.txtAdjAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtAdjAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAdjAmt.Location = New System.Drawing.Point(858, 553)
        Me.txtAdjAmt.Name = "txtAdjAmt"
        Me.txtAdjAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtAdjAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtAdjAmt.StatusBarText.StatusBarText = Nothing
        Me.txtAdjAmt.TabIndex = 16
        Me.txtAdjAmt.Text = "0.00"
        Me.txtAdjAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtAdjAmt.VfpLike = True
        '
        'txtAdjustment
        '
        Me.txtAdjustment.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAdjustment.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAdjustment.EntryRange.DateMax = New Date(0L)
        Me.txtAdjustment.EntryRange.DateMin = New Date(0L)
        Me.txtAdjustment.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAdjustment.Location = New System.Drawing.Point(243, 555)
        Me.txtAdjustment.Name = "txtAdjustment"
        Me.txtAdjustment.Size = New System.Drawing.Size(468, 29)
        Me.txtAdjustment.StatusBarText.StatusBarText = Nothing
        Me.txtAdjustment.TabIndex = 15
        '
        'Panel3
        '
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Controls.Add(Me.btnCrNote)
        Me.Panel3.Controls.Add(Me.btnCustomer)
        Me.Panel3.Controls.Add(Me.btnCashbook)
        Me.Panel3.Controls.Add(Me.btnLedger)
        Me.Panel3.Location = New System.Drawing.Point(7, 391)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(116, 116)
        Me.Panel3.TabIndex = 78
        '
        'btnCrNote
        '
        Me.btnCrNote.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCrNote.Border.Color = System.Drawing.Color.DimGray
        Me.btnCrNote.Border.ModeOn = True
        Me.btnCrNote.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCrNote.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnCrNote.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnCrNote.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCrNote.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCrNote.ForeColor = System.Drawing.Color.Black
        Me.btnCrNote.ImageIndex = 0
        Me.btnCrNote.IsClicked = False
        Me.btnCrNote.Location = New System.Drawing.Point(3, 87)
        Me.btnCrNote.Name = "btnCrNote"
        Me.btnCrNote.Size = New System.Drawing.Size(110, 26)
        Me.btnCrNote.TabIndex = 3
        Me.btnCrNote.Text = "Cr. Note"
        Me.btnCrNote.UseVisualStyleBackColor = True
        '
        'btnCustomer
        '
        Me.btnCustomer.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCustomer.Border.Color = System.Drawing.Color.DimGray
        Me.btnCustomer.Border.ModeOn = True
        Me.btnCustomer.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCustomer.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnCustomer.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnCustomer.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCustomer.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnCustomer.ForeColor = System.Drawing.Color.Black
        Me.btnCustomer.ImageIndex = 0
        Me.btnCustomer.IsClicked = False
        Me.btnCustomer.Location = New System.Drawing.Point(3, 59)
        Me.btnCustomer.Name = "btnCustomer"
        Me.btnCustomer.Size = New System.Drawing.Size(110, 26)
        Me.btnCustomer.TabIndex = 2
        Me.btnCustomer.Text = "C&ustomer"
        Me.btnCustomer.UseVisualStyleBackColor = True
        '
        'btnCashbook
        '
        Me.btnCashbook.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCashbook.Border.Color = System.Drawing.Color.DimGray
        Me.btnCashbook.Border.ModeOn = True
        Me.btnCashbook.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCashbook.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnCashbook.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnCashbook.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCashbook.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCashbook.ForeColor = System.Drawing.Color.Black
        Me.btnCashbook.ImageIndex = 0
        Me.btnCashbook.IsClicked = False
        Me.btnCashbook.Location = New System.Drawing.Point(3, 31)
        Me.btnCashbook.Name = "btnCashbook"
        Me.btnCashbook.Size = New System.Drawing.Size(110, 26)
        Me.btnCashbook.TabIndex = 1
        Me.btnCashbook.Text = "&Cashbook"
        Me.btnCashbook.UseVisualStyleBackColor = True
        '
        'btnLedger
        '
        Me.btnLedger.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnLedger.Border.Color = System.Drawing.Color.DimGray
        Me.btnLedger.Border.ModeOn = True
        Me.btnLedger.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnLedger.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnLedger.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnLedger.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnLedger.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnLedger.ForeColor = System.Drawing.Color.Black
        Me.btnLedger.ImageIndex = 0
        Me.btnLedger.IsClicked = False
        Me.btnLedger.Location = New System.Drawing.Point(3, 3)
        Me.btnLedger.Name = "btnLedger"
        Me.btnLedger.Size = New System.Drawing.Size(110, 26)
        Me.btnLedger.TabIndex = 0
        Me.btnLedger.Text = "Led&ger"
        Me.btnLedger.UseVisualStyleBackColor = True
        '
        'txtVAT
        '
        Me.txtVAT.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVAT.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtVAT.EntryNumber.DecimalLength = 2
        Me.txtVAT.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtVAT.IsChangedByDesigner = True
        Me.txtVAT.Location = New System.Drawing.Point(897, 424)
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.NextKey = HisabSys.eNextByTab.Single
        Me.txtVAT.Size = New System.Drawing.Size(97, 29)
        Me.txtVAT.StatusBarText.StatusBarText = Nothing
        Me.txtVAT.TabIndex = 8
        Me.txtVAT.Text = "0.00"
        Me.txtVAT.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtVAT.VfpLike = True
        '
        'txtAddAmt
        '
        Me.txtAddAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddAmt.Calculator.SupportOn = True
        Me.txtAddAmt.EntryNumber.DecimalLength = 2
        Me.txtAddAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtAddAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddAmt.Location = New System.Drawing.Point(859, 456)
        Me.txtAddAmt.Name = "txtAddAmt"
        Me.txtAddAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtAddAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtAddAmt.StatusBarText.StatusBarText = Nothing
        Me.txtAddAmt.TabIndex = 10
        Me.txtAddAmt.Text = "0.00"
        Me.txtAddAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtAddAmt.VfpLike = True
        '
        'txtLessAmt
        '
        Me.txtLessAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLessAmt.Calculator.SupportOn = True
        Me.txtLessAmt.EntryNumber.DecimalLength = 2
        Me.txtLessAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtLessAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessAmt.Location = New System.Drawing.Point(859, 489)
        Me.txtLessAmt.Name = "txtLessAmt"
        Me.txtLessAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtLessAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtLessAmt.StatusBarText.StatusBarText = Nothing
        Me.txtLessAmt.TabIndex = 12
        Me.txtLessAmt.Text = "0.00"
        Me.txtLessAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtLessAmt.VfpLike = True
        '
        'txtRoundOffAmt
        '
        Me.txtRoundOffAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRoundOffAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtRoundOffAmt.Calculator.SupportOn = True
        Me.txtRoundOffAmt.EntryNumber.DecimalLength = 2
        Me.txtRoundOffAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtRoundOffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtRoundOffAmt.Location = New System.Drawing.Point(859, 521)
        Me.txtRoundOffAmt.Name = "txtRoundOffAmt"
        Me.txtRoundOffAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtRoundOffAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtRoundOffAmt.StatusBarText.StatusBarText = Nothing
        Me.txtRoundOffAmt.TabIndex = 14
        Me.txtRoundOffAmt.Text = "0.00"
        Me.txtRoundOffAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtRoundOffAmt.VfpLike = True
        '
        'txtGrossSales
        '
        Me.txtGrossSales.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossSales.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtGrossSales.EntryNumber.DecimalLength = 2
        Me.txtGrossSales.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtGrossSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossSales.IsChangedByDesigner = True
        Me.txtGrossSales.Location = New System.Drawing.Point(858, 585)
        Me.txtGrossSales.Name = "txtGrossSales"
        Me.txtGrossSales.NextKey = HisabSys.eNextByTab.Single
        Me.txtGrossSales.Size = New System.Drawing.Size(135, 29)
        Me.txtGrossSales.StatusBarText.StatusBarText = Nothing
        Me.txtGrossSales.TabIndex = 17
        Me.txtGrossSales.Text = "0.00"
        Me.txtGrossSales.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtGrossSales.VfpLike = True
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDrAmt.IsChangedByDesigner = True
        Me.txtDrAmt.Location = New System.Drawing.Point(859, 392)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtDrAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 6
        Me.txtDrAmt.Text = "0.00"
        Me.txtDrAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtDrAmt.VfpLike = True
        '
        'txtLessDescription
        '
        Me.txtLessDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessDescription.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLessDescription.EntryRange.DateMax = New Date(0L)
        Me.txtLessDescription.EntryRange.DateMin = New Date(0L)
        Me.txtLessDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessDescription.Location = New System.Drawing.Point(243, 492)
        Me.txtLessDescription.Name = "txtLessDescription"
        Me.txtLessDescription.Size = New System.Drawing.Size(600, 29)
        Me.txtLessDescription.StatusBarText.StatusBarText = Nothing
        Me.txtLessDescription.TabIndex = 11
        '
        'txtAddress
        '
        Me.txtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddress.EntryRange.DateMax = New Date(0L)
        Me.txtAddress.EntryRange.DateMin = New Date(0L)
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddress.Location = New System.Drawing.Point(243, 427)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(311, 29)
        Me.txtAddress.StatusBarText.StatusBarText = Nothing
        Me.txtAddress.TabIndex = 7
        Me.txtAddress.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'txtAddDescription
        '
        Me.txtAddDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddDescription.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddDescription.EntryRange.DateMax = New Date(0L)
        Me.txtAddDescription.EntryRange.DateMin = New Date(0L)
        Me.txtAddDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddDescription.Location = New System.Drawing.Point(243, 460)
        Me.txtAddDescription.Name = "txtAddDescription"
        Me.txtAddDescription.Size = New System.Drawing.Size(600, 29)
        Me.txtAddDescription.StatusBarText.StatusBarText = Nothing
        Me.txtAddDescription.TabIndex = 9
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNarration.EntryRange.DateMax = New Date(0L)
        Me.txtNarration.EntryRange.DateMin = New Date(0L)
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(243, 523)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(489, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 13
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(10, 627)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 20
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'btnOpenDetails
        '
        Me.btnOpenDetails.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnOpenDetails.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnOpenDetails.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnOpenDetails.Corners.All = CType(6, Short)
        Me.btnOpenDetails.Corners.LowerLeft = CType(6, Short)
        Me.btnOpenDetails.Corners.LowerRight = CType(6, Short)
        Me.btnOpenDetails.Corners.UpperLeft = CType(6, Short)
        Me.btnOpenDetails.Corners.UpperRight = CType(6, Short)
        Me.btnOpenDetails.FillColor.FillColor = System.Drawing.Color.Red
        Me.btnOpenDetails.FillColor.FillColorA = System.Drawing.Color.Gold
        Me.btnOpenDetails.FillColor.FillColorB = System.Drawing.Color.Yellow
        Me.btnOpenDetails.FillColor.FillColorC = System.Drawing.Color.OrangeRed
        Me.btnOpenDetails.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnOpenDetails.ForeColor = System.Drawing.Color.Black
        Me.btnOpenDetails.Location = New System.Drawing.Point(339, 624)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(101, 35)
        Me.btnOpenDetails.TabIndex = 19
        Me.btnOpenDetails.Text = "&Open Details"
        Me.btnOpenDetails.TextShadow = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(454, 622)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 18
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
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
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnFind.TabIndex = 2
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'cboRoute
        '
        Me.cboRoute.DataFillProperty.Sql = Nothing
        Me.cboRoute.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboRoute.EntryValidity.Required = True
        Me.cboRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRoute.IntegralHeight = False
        Me.cboRoute.IsChangedByDesigner = True
        Me.cboRoute.Location = New System.Drawing.Point(758, 5)
        Me.cboRoute.Name = "cboRoute"
        Me.cboRoute.Size = New System.Drawing.Size(236, 30)
        Me.cboRoute.TabIndex = 2
        '
        'cboCrAc
        '
        Me.cboCrAc.DataFillProperty.Sql = Nothing
        Me.cboCrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrAc.EntryValidity.Required = True
        Me.cboCrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrAc.IntegralHeight = False
        Me.cboCrAc.IsChangedByDesigner = True
        Me.cboCrAc.Location = New System.Drawing.Point(130, 38)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.Size = New System.Drawing.Size(411, 30)
        Me.cboCrAc.TabIndex = 3
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtVouNum.EntryRange.DateMax = New Date(0L)
        Me.txtVouNum.EntryRange.DateMin = New Date(0L)
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(130, 6)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(202, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 0
        '
        'txtCess
        '
        Me.txtCess.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCess.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtCess.EntryNumber.DecimalLength = 2
        Me.txtCess.EntryValidity.ShowErrorIcon = False
        Me.txtCess.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCess.Location = New System.Drawing.Point(790, 426)
        Me.txtCess.Name = "txtCess"
        Me.txtCess.NextKey = HisabSys.eNextByTab.Single
        Me.txtCess.Size = New System.Drawing.Size(61, 29)
        Me.txtCess.StatusBarText.StatusBarText = Nothing
        Me.txtCess.TabIndex = 105
        Me.txtCess.Text = "0.00"
        Me.txtCess.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtCess.VfpLike = True
        '
        'lblApproval
        '
        Me.lblApproval.AutoSize = True
        Me.lblApproval.BackColor = System.Drawing.Color.Transparent
        Me.lblApproval.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApproval.ForeColor = System.Drawing.Color.DarkRed
        Me.lblApproval.Location = New System.Drawing.Point(145, 399)
        Me.lblApproval.Name = "lblApproval"
        Me.lblApproval.Size = New System.Drawing.Size(52, 18)
        Me.lblApproval.TabIndex = 107
        Me.lblApproval.Text = "Name"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAddress.Location = New System.Drawing.Point(145, 433)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(69, 18)
        Me.lblAddress.TabIndex = 107
        Me.lblAddress.Text = "Address"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(145, 467)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 18)
        Me.Label7.TabIndex = 107
        Me.Label7.Text = "Add"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(145, 499)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 18)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "Less"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(145, 530)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 18)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "Narration"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(738, 401)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 18)
        Me.Label9.TabIndex = 107
        Me.Label9.Text = "Sales Amount"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(855, 427)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 18)
        Me.Label10.TabIndex = 107
        Me.Label10.Text = "GST"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(765, 530)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 18)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "Round Off"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(762, 559)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 18)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "Adjust Amt"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(735, 593)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 18)
        Me.Label8.TabIndex = 107
        Me.Label8.Text = "Net Sales Amt"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 20)
        Me.Label12.TabIndex = 107
        Me.Label12.Text = "Invoice"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(365, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 20)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Date"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(735, 430)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 20)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "Cess"
        '
        'lblAdjust
        '
        Me.lblAdjust.AutoSize = True
        Me.lblAdjust.BackColor = System.Drawing.Color.Transparent
        Me.lblAdjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdjust.Location = New System.Drawing.Point(219, 593)
        Me.lblAdjust.Name = "lblAdjust"
        Me.lblAdjust.Size = New System.Drawing.Size(54, 18)
        Me.lblAdjust.TabIndex = 107
        Me.lblAdjust.Text = "Adjust"
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.ForeColor = System.Drawing.Color.DarkRed
        Me.lblVendor.Location = New System.Drawing.Point(12, 46)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(86, 20)
        Me.lblVendor.TabIndex = 107
        Me.lblVendor.Text = "Customer"
        '
        'lblRoute
        '
        Me.lblRoute.AutoSize = True
        Me.lblRoute.BackColor = System.Drawing.Color.Transparent
        Me.lblRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoute.ForeColor = System.Drawing.Color.DarkRed
        Me.lblRoute.Location = New System.Drawing.Point(559, 6)
        Me.lblRoute.Name = "lblRoute"
        Me.lblRoute.Size = New System.Drawing.Size(152, 20)
        Me.lblRoute.TabIndex = 107
        Me.lblRoute.Text = "Route / Salesman"
        '
        'lblLedger
        '
        Me.lblLedger.AutoSize = True
        Me.lblLedger.BackColor = System.Drawing.Color.Transparent
        Me.lblLedger.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLedger.ForeColor = System.Drawing.Color.Blue
        Me.lblLedger.Location = New System.Drawing.Point(546, 42)
        Me.lblLedger.Name = "lblLedger"
        Me.lblLedger.Size = New System.Drawing.Size(135, 20)
        Me.lblLedger.TabIndex = 107
        Me.lblLedger.Text = "Ledger Balance"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(816, 460)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(27, 29)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 108
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'txttcs
        '
        Me.txttcs.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txttcs.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txttcs.EntryNumber.DecimalLength = 2
        Me.txttcs.EntryValidity.ShowErrorIcon = False
        Me.txttcs.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txttcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txttcs.Location = New System.Drawing.Point(635, 589)
        Me.txttcs.Name = "txttcs"
        Me.txttcs.NextKey = HisabSys.eNextByTab.Single
        Me.txttcs.Size = New System.Drawing.Size(98, 29)
        Me.txttcs.StatusBarText.StatusBarText = Nothing
        Me.txttcs.TabIndex = 110
        Me.txttcs.Text = "0.00"
        Me.txttcs.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txttcs.VfpLike = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(584, 592)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 24)
        Me.Label15.TabIndex = 109
        Me.Label15.Text = "TCS"
        '
        'cboCostCentre
        '
        Me.cboCostCentre.DataFillProperty.Sql = Nothing
        Me.cboCostCentre.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCostCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCostCentre.IntegralHeight = False
        Me.cboCostCentre.Location = New System.Drawing.Point(824, 38)
        Me.cboCostCentre.Name = "cboCostCentre"
        Me.cboCostCentre.Size = New System.Drawing.Size(171, 30)
        Me.cboCostCentre.TabIndex = 4
        '
        'lblCostCentre
        '
        Me.lblCostCentre.AutoSize = True
        Me.lblCostCentre.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCostCentre.ForeColor = System.Drawing.Color.DarkRed
        Me.lblCostCentre.Location = New System.Drawing.Point(713, 46)
        Me.lblCostCentre.Name = "lblCostCentre"
        Me.lblCostCentre.Size = New System.Drawing.Size(105, 20)
        Me.lblCostCentre.TabIndex = 116
        Me.lblCostCentre.Text = "Cost Centre"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(560, 429)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 24)
        Me.Label16.TabIndex = 117
        Me.Label16.Text = "Addl Cess"
        '
        'txtAddlCess
        '
        Me.txtAddlCess.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddlCess.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddlCess.EntryNumber.DecimalLength = 2
        Me.txtAddlCess.EntryValidity.ShowErrorIcon = False
        Me.txtAddlCess.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtAddlCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtAddlCess.Location = New System.Drawing.Point(656, 427)
        Me.txtAddlCess.Name = "txtAddlCess"
        Me.txtAddlCess.NextKey = HisabSys.eNextByTab.Single
        Me.txtAddlCess.Size = New System.Drawing.Size(77, 26)
        Me.txtAddlCess.StatusBarText.StatusBarText = Nothing
        Me.txtAddlCess.TabIndex = 118
        Me.txtAddlCess.Text = "0.00"
        Me.txtAddlCess.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtAddlCess.VfpLike = True
        '
        'SalesGST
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
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(1002, 663)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtAddlCess)
        Me.Controls.Add(Me.lblCostCentre)
        Me.Controls.Add(Me.cboCostCentre)
        Me.Controls.Add(Me.txttcs)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lblAdjust)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLedger)
        Me.Controls.Add(Me.lblRoute)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblApproval)
        Me.Controls.Add(Me.txtCess)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.cboRoute)
        Me.Controls.Add(Me.cboCrAc)
        Me.Controls.Add(Me.txtVouNum)
        Me.Controls.Add(Me.btnDeAdjust)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnCrSlip)
        Me.Controls.Add(Me.btnPrintCrNote)
        Me.Controls.Add(Me.btnAdj)
        Me.Controls.Add(Me.txtAdjAmt)
        Me.Controls.Add(Me.txtAdjustment)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtVAT)
        Me.Controls.Add(Me.txtAddAmt)
        Me.Controls.Add(Me.txtLessAmt)
        Me.Controls.Add(Me.txtRoundOffAmt)
        Me.Controls.Add(Me.txtGrossSales)
        Me.Controls.Add(Me.txtDrAmt)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.txtLessDescription)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.txtAddDescription)
        Me.Controls.Add(Me.txtNarration)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnOpenDetails)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SalesGST"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GST Sales Register"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.btnOpenDetails, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.txtAddDescription, 0)
        Me.Controls.SetChildIndex(Me.txtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtLessDescription, 0)
        Me.Controls.SetChildIndex(Me.txtName, 0)
        Me.Controls.SetChildIndex(Me.txtDrAmt, 0)
        Me.Controls.SetChildIndex(Me.txtGrossSales, 0)
        Me.Controls.SetChildIndex(Me.txtRoundOffAmt, 0)
        Me.Controls.SetChildIndex(Me.txtLessAmt, 0)
        Me.Controls.SetChildIndex(Me.txtAddAmt, 0)
        Me.Controls.SetChildIndex(Me.txtVAT, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.txtAdjustment, 0)
        Me.Controls.SetChildIndex(Me.txtAdjAmt, 0)
        Me.Controls.SetChildIndex(Me.btnAdj, 0)
        Me.Controls.SetChildIndex(Me.btnPrintCrNote, 0)
        Me.Controls.SetChildIndex(Me.btnCrSlip, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Controls.SetChildIndex(Me.btnDeAdjust, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboCrAc, 0)
        Me.Controls.SetChildIndex(Me.cboRoute, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.txtCess, 0)
        Me.Controls.SetChildIndex(Me.lblApproval, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.lblVendor, 0)
        Me.Controls.SetChildIndex(Me.lblRoute, 0)
        Me.Controls.SetChildIndex(Me.lblLedger, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.lblAddress, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.lblAdjust, 0)
        Me.Controls.SetChildIndex(Me.PictureBox2, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.txttcs, 0)
        Me.Controls.SetChildIndex(Me.cboCostCentre, 0)
        Me.Controls.SetChildIndex(Me.lblCostCentre, 0)
        Me.Controls.SetChildIndex(Me.txtAddlCess, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
