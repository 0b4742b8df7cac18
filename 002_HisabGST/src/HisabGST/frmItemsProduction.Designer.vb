Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemsProduction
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel1 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmItemsProduction))
        Me.txtTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Panel13 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.txtProductName = New HisabSys.Controls.TxtBox()
        Me.btnItem = New HisabSys.Controls.xButton()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblExpDt = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtHSN = New HisabSys.Controls.TxtBox()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.lblSaleUnit = New HisabSys.Controls.LabelSp()
        Me.Panel13.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTradeRate
        '
        Me.txtTradeRate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTradeRate.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtTradeRate.Calculator.SupportOn = True
        Me.txtTradeRate.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtTradeRate.EntryNumber.DecimalLength = 2
        Me.txtTradeRate.EntryValidity.ValidityTyp = CType(((HisabSys.eEntryValidity.Numbers Or HisabSys.eEntryValidity.Numbers) _
            Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtTradeRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTradeRate.Location = New System.Drawing.Point(514, 210)
        Me.txtTradeRate.Name = "txtTradeRate"
        Me.txtTradeRate.NextKey = HisabSys.eNextByTab.Single
        Me.txtTradeRate.Size = New System.Drawing.Size(133, 29)
        Me.txtTradeRate.StatusBarText.StatusBarText = Nothing
        Me.txtTradeRate.TabIndex = 15
        Me.txtTradeRate.Text = "0.00"
        Me.txtTradeRate.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        Me.txtTradeRate.VfpLike = True
        '
        'txtBillRate
        '
        Me.txtBillRate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBillRate.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtBillRate.Calculator.SupportOn = True
        Me.txtBillRate.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBillRate.EntryNumber.DecimalLength = 3
        Me.txtBillRate.EntryValidity.ValidityTyp = CType(((HisabSys.eEntryValidity.Numbers Or HisabSys.eEntryValidity.Numbers) _
            Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtBillRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillRate.IsChangedByDesigner = True
        Me.txtBillRate.Location = New System.Drawing.Point(514, 175)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.NextKey = HisabSys.eNextByTab.Auto
        Me.txtBillRate.Size = New System.Drawing.Size(133, 29)
        Me.txtBillRate.StatusBarText.StatusBarText = "Press N to Calculate Rate"
        Me.txtBillRate.TabIndex = 7
        Me.txtBillRate.Text = "0.000"
        Me.txtBillRate.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        Me.txtBillRate.VfpLike = True
        '
        'txtBatch
        '
        Me.txtBatch.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBatch.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtBatch.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBatch.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBatch.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatch.Location = New System.Drawing.Point(514, 107)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(242, 29)
        Me.txtBatch.StatusBarText.StatusBarText = Nothing
        Me.txtBatch.TabIndex = 1
        Me.txtBatch.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Transparent
        Me.Panel13.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel13.Controls.Add(Me.btnExit)
        Me.Panel13.Controls.Add(Me.btnDelete)
        Me.Panel13.Controls.Add(Me.btnEdit)
        Me.Panel13.Controls.Add(Me.btnAdd)
        Me.Panel13.Location = New System.Drawing.Point(449, 257)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(307, 37)
        Me.Panel13.TabIndex = 17
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnExit.Location = New System.Drawing.Point(231, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(74, 33)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(155, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 33)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(79, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(74, 33)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnAdd.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdd.Border.ModeOn = True
        Me.btnAdd.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(3, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(74, 33)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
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
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        ToExcel1.BooleanFieldToFullRow = False
        ToExcel1.PromptForCompletion = True
        ToExcel1.PromptForSaveFile = False
        ToExcel1.SubTitle = ""
        ToExcel1.Title = ""
        ToExcel1.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel1
        Me.DataGridView1.Location = New System.Drawing.Point(3, 4)
        Me.DataGridView1.MultiSelect = False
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
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.FooterFormat = StringFormat1
        DGVPrinter1.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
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
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.PageNumberFormat = StringFormat2
        DGVPrinter1.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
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
        DGVPrinter1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter1.ShowTotalPageNumber = False
        DGVPrinter1.SkipColumns = ""
        DGVPrinter1.SubTitle = Nothing
        DGVPrinter1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter1.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.SubTitleFormat = StringFormat3
        DGVPrinter1.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.SubTitleSpacing = 0!
        DGVPrinter1.SummryPanel = Nothing
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
        DGVPrinter1.Title = Nothing
        DGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.TitleColor = System.Drawing.Color.Black
        DGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.TitleFormat = StringFormat4
        DGVPrinter1.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoWrap) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.TitleSpacing = 0!
        Me.DataGridView1.PrintOptions = DGVPrinter1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersWidth = 41
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(415, 235)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 19
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(42, 264)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 18
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'txtMrpAll
        '
        Me.txtMrpAll.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMrpAll.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtMrpAll.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.EntryValidity.ValidityTyp = CType(((HisabSys.eEntryValidity.Numbers Or HisabSys.eEntryValidity.Numbers) _
            Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtMrpAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMrpAll.IsChangedByDesigner = True
        Me.txtMrpAll.Location = New System.Drawing.Point(514, 73)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(99, 29)
        Me.txtMrpAll.StatusBarText.StatusBarText = Nothing
        Me.txtMrpAll.TabIndex = 3
        Me.txtMrpAll.Text = "0.00"
        Me.txtMrpAll.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        Me.txtMrpAll.VfpLike = True
        '
        'txtQty
        '
        Me.txtQty.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtQty.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtQty.Calculator.SupportOn = True
        Me.txtQty.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtQty.EntryNumber.DecimalLength = 1
        Me.txtQty.EntryValidity.ValidityTyp = CType(((HisabSys.eEntryValidity.Numbers Or HisabSys.eEntryValidity.Numbers) _
            Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQty.Location = New System.Drawing.Point(514, 140)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.NextKey = HisabSys.eNextByTab.Single
        Me.txtQty.Size = New System.Drawing.Size(112, 29)
        Me.txtQty.StatusBarText.StatusBarText = Nothing
        Me.txtQty.TabIndex = 4
        Me.txtQty.Text = "0.0"
        Me.txtQty.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        Me.txtQty.VfpLike = True
        '
        'dtExpDt
        '
        Me.dtExpDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtExpDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtExpDt.CenturyBySystem = False
        Me.dtExpDt.DefaultValue = New Date(2015, 4, 9, 0, 0, 0, 0)
        Me.dtExpDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtExpDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtExpDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtExpDt.IsChangedByDesigner = True
        Me.dtExpDt.Location = New System.Drawing.Point(699, 39)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(69, 29)
        Me.dtExpDt.StatusBarText.StatusBarText = Nothing
        Me.dtExpDt.TabIndex = 2
        Me.dtExpDt.Text = "__/__"
        Me.dtExpDt.Value = "null"
        '
        'txtProductName
        '
        Me.txtProductName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtProductName.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtProductName.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtProductName.Enabled = False
        Me.txtProductName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtProductName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductName.Location = New System.Drawing.Point(514, 4)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(378, 29)
        Me.txtProductName.StatusBarText.StatusBarText = Nothing
        Me.txtProductName.TabIndex = 0
        '
        'btnItem
        '
        Me.btnItem.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnItem.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnItem.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnItem.Corners.All = CType(2S, Short)
        Me.btnItem.Corners.LowerLeft = CType(2S, Short)
        Me.btnItem.Corners.LowerRight = CType(2S, Short)
        Me.btnItem.Corners.UpperLeft = CType(2S, Short)
        Me.btnItem.Corners.UpperRight = CType(2S, Short)
        Me.btnItem.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnItem.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnItem.ForeColor = System.Drawing.Color.White
        Me.btnItem.Location = New System.Drawing.Point(426, 8)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(78, 26)
        Me.btnItem.TabIndex = 20
        Me.btnItem.Text = "&Item"
        '
        'SplashScreenManager1
        '
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(424, 113)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 20)
        Me.Label34.TabIndex = 22
        Me.Label34.Text = "Batch"
        '
        'lblExpDt
        '
        Me.lblExpDt.AutoSize = True
        Me.lblExpDt.BackColor = System.Drawing.Color.Transparent
        Me.lblExpDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpDt.Location = New System.Drawing.Point(634, 44)
        Me.lblExpDt.Name = "lblExpDt"
        Me.lblExpDt.Size = New System.Drawing.Size(61, 20)
        Me.lblExpDt.TabIndex = 23
        Me.lblExpDt.Text = "Exp. Dt"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(425, 79)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(44, 20)
        Me.Label28.TabIndex = 24
        Me.Label28.Text = "MRP"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(424, 144)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(68, 20)
        Me.Label32.TabIndex = 25
        Me.Label32.Text = "Quantity"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(424, 182)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 20)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Bill Rate"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(424, 213)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 20)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "Sale Rate"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(664, 214)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 20)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "per"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(424, 44)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(43, 20)
        Me.Label25.TabIndex = 21
        Me.Label25.Text = "HSN"
        '
        'txtHSN
        '
        Me.txtHSN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHSN.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtHSN.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtHSN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHSN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHSN.Location = New System.Drawing.Point(514, 38)
        Me.txtHSN.Name = "txtHSN"
        Me.txtHSN.Size = New System.Drawing.Size(99, 29)
        Me.txtHSN.StatusBarText.StatusBarText = Nothing
        Me.txtHSN.TabIndex = 1
        Me.txtHSN.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(630, 145)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(38, 18)
        Me.lblUnit.TabIndex = 60
        Me.lblUnit.Text = "Unit"
        '
        'lblSaleUnit
        '
        Me.lblSaleUnit.AutoSize = True
        Me.lblSaleUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaleUnit.Location = New System.Drawing.Point(716, 216)
        Me.lblSaleUnit.Name = "lblSaleUnit"
        Me.lblSaleUnit.Size = New System.Drawing.Size(38, 18)
        Me.lblSaleUnit.TabIndex = 64
        Me.lblSaleUnit.Text = "Unit"
        '
        'frmItemsProduction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0S, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(908, 335)
        Me.Controls.Add(Me.lblSaleUnit)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtHSN)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.lblExpDt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.btnItem)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.txtTradeRate)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.txtBatch)
        Me.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmItemsProduction"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase Details"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtBatch, 0)
        Me.Controls.SetChildIndex(Me.txtBillRate, 0)
        Me.Controls.SetChildIndex(Me.Panel13, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.txtTradeRate, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtMrpAll, 0)
        Me.Controls.SetChildIndex(Me.txtQty, 0)
        Me.Controls.SetChildIndex(Me.dtExpDt, 0)
        Me.Controls.SetChildIndex(Me.txtProductName, 0)
        Me.Controls.SetChildIndex(Me.btnItem, 0)
        Me.Controls.SetChildIndex(Me.Label34, 0)
        Me.Controls.SetChildIndex(Me.Label32, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label21, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.lblExpDt, 0)
        Me.Controls.SetChildIndex(Me.Label28, 0)
        Me.Controls.SetChildIndex(Me.txtHSN, 0)
        Me.Controls.SetChildIndex(Me.Label25, 0)
        Me.Controls.SetChildIndex(Me.lblUnit, 0)
        Me.Controls.SetChildIndex(Me.lblSaleUnit, 0)
        Me.Panel13.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblExpDt As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtHSN As HisabSys.Controls.TxtBox
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents lblSaleUnit As HisabSys.Controls.LabelSp

End Class
End Namespace
