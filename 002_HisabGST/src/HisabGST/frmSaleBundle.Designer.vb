Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSaleBundle
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel4 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter2 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat5 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat6 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat7 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat8 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaleBundle))
        Me.txtGrossAmount = New HisabSys.Controls.TxtBoxNum()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.dgvSaleBundle = New HisabSys.Controls.DataGridView()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.btnSaveDetails = New HisabSys.Controls.CButton()
        Me.btnFillItems = New HisabSys.Controls.CButton()
        Me.btnCalculate = New HisabSys.Controls.CButton()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.cboMFG = New HisabSys.Controls.CboBox()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.HisabGST.WaitForm1), True, True)
        CType(Me.dgvSaleBundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtGrossAmount
        '
        Me.txtGrossAmount.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossAmount.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtGrossAmount.Enabled = False
        Me.txtGrossAmount.EntryNumber.DecimalLength = 2
        Me.txtGrossAmount.EntryValidity.ShowErrorIcon = False
        Me.txtGrossAmount.EntryValidity.ValidityTyp = CType((((HisabSys.eEntryValidity.Numbers Or HisabSys.eEntryValidity.None) _
            Or HisabSys.eEntryValidity.NegativeNos) _
            Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtGrossAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossAmount.Location = New System.Drawing.Point(930, 390)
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
        Me.Label4.Location = New System.Drawing.Point(558, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 24)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Quantity"
        '
        'txtQty
        '
        Me.txtQty.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtQty.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtQty.EntryValidity.ShowErrorIcon = False
        Me.txtQty.EntryValidity.ValidityTyp = CType((((HisabSys.eEntryValidity.Numbers Or HisabSys.eEntryValidity.None) _
            Or HisabSys.eEntryValidity.NegativeNos) _
            Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtQty.IsChangedByDesigner = True
        Me.txtQty.Location = New System.Drawing.Point(653, 10)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.NextKey = HisabSys.eNextByTab.Auto
        Me.txtQty.Size = New System.Drawing.Size(56, 29)
        Me.txtQty.StatusBarText.StatusBarText = Nothing
        Me.txtQty.TabIndex = 4
        Me.txtQty.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtQty.VfpLike = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(794, 393)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 24)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Gross Amount"
        '
        'dgvSaleBundle
        '
        Me.dgvSaleBundle._RayDefaultState = False
        Me.dgvSaleBundle.AllowUserToAddRows = False
        Me.dgvSaleBundle.AlternateForeColor = System.Drawing.Color.Empty
        Me.dgvSaleBundle.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvSaleBundle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSaleBundle.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dgvSaleBundle.ColImagesArray = Nothing
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSaleBundle.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvSaleBundle.ColumnHeadersHeight = 23
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSaleBundle.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvSaleBundle.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel4.BooleanFieldToFullRow = False
        ToExcel4.PromptForCompletion = True
        ToExcel4.PromptForSaveFile = False
        ToExcel4.SubTitle = ""
        ToExcel4.Title = ""
        ToExcel4.TransitToFullRow = False
        Me.dgvSaleBundle.ExcelOptions = ToExcel4
        Me.dgvSaleBundle.Location = New System.Drawing.Point(12, 57)
        Me.dgvSaleBundle.Name = "dgvSaleBundle"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip)), System.Drawing.StringFormatFlags)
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
        DGVPrinter2.HeaderCellFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip)), System.Drawing.StringFormatFlags)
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
        DGVPrinter2.PrintPreviewZoom = 1R
        DGVPrinter2.PrintRowHeaders = New Boolean?(False)
        DGVPrinter2.PrintSummary = False
        DGVPrinter2.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter2.RowHeaderCellStyle = Nothing
        DGVPrinter2.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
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
        DGVPrinter2.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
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
        Me.dgvSaleBundle.PrintOptions = DGVPrinter2
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSaleBundle.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvSaleBundle.RowHeadersWidth = 41
        Me.dgvSaleBundle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSaleBundle.ShowRecPosition = Me.Label2
        Me.dgvSaleBundle.Size = New System.Drawing.Size(1053, 319)
        Me.dgvSaleBundle.SumColumns = Nothing
        Me.dgvSaleBundle.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.dgvSaleBundle.TabIndex = 37
        Me.dgvSaleBundle.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.dgvSaleBundle.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(578, 379)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 46
        '
        'btnSaveDetails
        '
        Me.btnSaveDetails.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnSaveDetails.Border.Color = System.Drawing.Color.DimGray
        Me.btnSaveDetails.Border.ModeOn = True
        Me.btnSaveDetails.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSaveDetails.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnSaveDetails.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnSaveDetails.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSaveDetails.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnSaveDetails.ForeColor = System.Drawing.Color.Black
        Me.btnSaveDetails.ImageIndex = 0
        Me.btnSaveDetails.IsClicked = False
        Me.btnSaveDetails.Location = New System.Drawing.Point(253, 389)
        Me.btnSaveDetails.Name = "btnSaveDetails"
        Me.btnSaveDetails.Size = New System.Drawing.Size(118, 37)
        Me.btnSaveDetails.TabIndex = 40
        Me.btnSaveDetails.Text = "Save Details"
        Me.btnSaveDetails.UseVisualStyleBackColor = True
        '
        'btnFillItems
        '
        Me.btnFillItems.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnFillItems.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillItems.Border.ModeOn = True
        Me.btnFillItems.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFillItems.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnFillItems.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnFillItems.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnFillItems.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnFillItems.ForeColor = System.Drawing.Color.Black
        Me.btnFillItems.ImageIndex = 0
        Me.btnFillItems.IsClicked = False
        Me.btnFillItems.Location = New System.Drawing.Point(805, 9)
        Me.btnFillItems.Name = "btnFillItems"
        Me.btnFillItems.Size = New System.Drawing.Size(119, 37)
        Me.btnFillItems.TabIndex = 38
        Me.btnFillItems.Text = "Fill Items"
        Me.btnFillItems.UseVisualStyleBackColor = True
        '
        'btnCalculate
        '
        Me.btnCalculate.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCalculate.Border.Color = System.Drawing.Color.DimGray
        Me.btnCalculate.Border.ModeOn = True
        Me.btnCalculate.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCalculate.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnCalculate.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnCalculate.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnCalculate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalculate.ForeColor = System.Drawing.Color.Black
        Me.btnCalculate.ImageIndex = 0
        Me.btnCalculate.IsClicked = False
        Me.btnCalculate.Location = New System.Drawing.Point(137, 389)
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
        Me.Label12.Location = New System.Drawing.Point(12, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 24)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Bundle Item"
        '
        'cboMFG
        '
        Me.cboMFG.DataFillProperty.Sql = Nothing
        Me.cboMFG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboMFG.EntryValidity.ShowErrorIcon = False
        Me.cboMFG.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMFG.IntegralHeight = False
        Me.cboMFG.IsChangedByDesigner = True
        Me.cboMFG.Location = New System.Drawing.Point(137, 9)
        Me.cboMFG.Name = "cboMFG"
        Me.cboMFG.Size = New System.Drawing.Size(375, 30)
        Me.cboMFG.TabIndex = 43
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(973, 9)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 45
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'frmSaleBundle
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
        Me.ClientSize = New System.Drawing.Size(1072, 435)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboMFG)
        Me.Controls.Add(Me.btnSaveDetails)
        Me.Controls.Add(Me.btnFillItems)
        Me.Controls.Add(Me.btnCalculate)
        Me.Controls.Add(Me.dgvSaleBundle)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtGrossAmount)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSaleBundle"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase Order"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtGrossAmount, 0)
        Me.Controls.SetChildIndex(Me.txtQty, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.dgvSaleBundle, 0)
        Me.Controls.SetChildIndex(Me.btnCalculate, 0)
        Me.Controls.SetChildIndex(Me.btnFillItems, 0)
        Me.Controls.SetChildIndex(Me.btnSaveDetails, 0)
        Me.Controls.SetChildIndex(Me.cboMFG, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        CType(Me.dgvSaleBundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtGrossAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents dgvSaleBundle As HisabSys.Controls.DataGridView
    Friend WithEvents btnSaveDetails As HisabSys.Controls.CButton
    Friend WithEvents btnFillItems As HisabSys.Controls.CButton
    Friend WithEvents btnCalculate As HisabSys.Controls.CButton
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents cboMFG As HisabSys.Controls.CboBox
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
End Class
End Namespace
