Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockJournal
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel2 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter2 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat5 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat6 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat7 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat8 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStockJournal))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.btnConsumption = New HisabSys.Controls.xButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New HisabSys.Controls.DataGridView()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnProduction = New HisabSys.Controls.xButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.dtJournalDt
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(0L)
        Me.dtJournalDt.EntryRange.DateMin = New Date(0L)
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(59, 6)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.ShowErrorIcon = False
        Me.dtJournalDt.Size = New System.Drawing.Size(100, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 0
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.Value = "null"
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
        Me.DataGridView1.ColHeades.FillColor.FillType = HisabSys.eFillType.None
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
        Me.DataGridView1.Location = New System.Drawing.Point(10, 135)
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
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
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
        Me.DataGridView1.Size = New System.Drawing.Size(489, 352)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 77
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(10, 548)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 4
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'btnConsumption
        '
        Me.btnConsumption.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnConsumption.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnConsumption.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnConsumption.ColorBoxFill = HisabSys.Controls.xButton.eGlassColor.FillColor
        Me.btnConsumption.Corners.All = CType(6, Short)
        Me.btnConsumption.Corners.LowerLeft = CType(6, Short)
        Me.btnConsumption.Corners.LowerRight = CType(6, Short)
        Me.btnConsumption.Corners.UpperLeft = CType(6, Short)
        Me.btnConsumption.Corners.UpperRight = CType(6, Short)
        Me.btnConsumption.FillColor.FillColor = System.Drawing.Color.Red
        Me.btnConsumption.FillColor.FillColorA = System.Drawing.Color.Gold
        Me.btnConsumption.FillColor.FillColorB = System.Drawing.Color.Yellow
        Me.btnConsumption.FillColor.FillColorC = System.Drawing.Color.OrangeRed
        Me.btnConsumption.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnConsumption.ForeColor = System.Drawing.Color.Black
        Me.btnConsumption.Location = New System.Drawing.Point(10, 493)
        Me.btnConsumption.Name = "btnConsumption"
        Me.btnConsumption.Size = New System.Drawing.Size(208, 35)
        Me.btnConsumption.TabIndex = 19
        Me.btnConsumption.Text = "Open Consumpation Details"
        Me.btnConsumption.TextShadow = System.Drawing.Color.Transparent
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
        Me.Panel1.Location = New System.Drawing.Point(454, 543)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 3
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
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.None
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
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.None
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
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.None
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
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.None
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
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.None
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
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.None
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 20)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Date"
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtVouNum.EntryRange.DateMax = New Date(0L)
        Me.txtVouNum.EntryRange.DateMin = New Date(0L)
        Me.txtVouNum.EntryTimeCasing = HisabSys.eEntryCaseMask.Normal
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(357, 6)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(227, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(181, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 24)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Voucher Number"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(406, 73)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(178, 24)
        Me.Label12.TabIndex = 121
        Me.Label12.Text = "Transfer of Materials"
        '
        'DataGridView2
        '
        Me.DataGridView2._RayDefaultState = False
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView2.AlternatingRowOn = True
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView2.ColHeades.ApplyCustom = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColHeades.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView2.ColHeades.FillColor.FillColor = System.Drawing.Color.Maroon
        Me.DataGridView2.ColHeades.FillColor.FillColorA = System.Drawing.Color.DarkGreen
        Me.DataGridView2.ColHeades.FillColor.FillColorB = System.Drawing.Color.Yellow
        Me.DataGridView2.ColHeades.FillColor.FillColorC = System.Drawing.Color.Firebrick
        Me.DataGridView2.ColHeades.FillColor.FillType = HisabSys.eFillType.None
        Me.DataGridView2.ColHeades.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.DataGridView2.ColHeades.ForeColor = System.Drawing.Color.Black
        Me.DataGridView2.ColHeades.HeadersHeight = 23
        Me.DataGridView2.ColHeades.HeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView2.ColImagesArray = Nothing
        Me.DataGridView2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView2.ColumnHeadersHeight = 23
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel2.BooleanFieldToFullRow = False
        ToExcel2.PromptForCompletion = True
        ToExcel2.PromptForSaveFile = False
        ToExcel2.SubTitle = ""
        ToExcel2.Title = ""
        ToExcel2.TransitToFullRow = False
        Me.DataGridView2.ExcelOptions = ToExcel2
        Me.DataGridView2.Location = New System.Drawing.Point(505, 135)
        Me.DataGridView2.Name = "DataGridView2"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.Porportional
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
        DGVPrinter2.PrintRowHeaders = New System.Nullable(Of Boolean)(False)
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
        DGVPrinter2.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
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
        Me.DataGridView2.PrintOptions = DGVPrinter2
        Me.DataGridView2.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView2.RowHeadersWidth = 40
        Me.DataGridView2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView2.RowHeades.HeadersWidth = 40
        Me.DataGridView2.RowHeades.RowNumbersOn = True
        Me.DataGridView2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(488, 352)
        Me.DataGridView2.SumColumns = Nothing
        Me.DataGridView2.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView2.TabIndex = 122
        Me.DataGridView2.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView2.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(139, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(200, 24)
        Me.Label13.TabIndex = 123
        Me.Label13.Text = "Source (Consumption)"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(654, 104)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(210, 24)
        Me.Label14.TabIndex = 124
        Me.Label14.Text = "Destination (Production)"
        '
        'btnProduction
        '
        Me.btnProduction.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnProduction.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnProduction.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnProduction.ColorBoxFill = HisabSys.Controls.xButton.eGlassColor.FillColor
        Me.btnProduction.Corners.All = CType(6, Short)
        Me.btnProduction.Corners.LowerLeft = CType(6, Short)
        Me.btnProduction.Corners.LowerRight = CType(6, Short)
        Me.btnProduction.Corners.UpperLeft = CType(6, Short)
        Me.btnProduction.Corners.UpperRight = CType(6, Short)
        Me.btnProduction.FillColor.FillColor = System.Drawing.Color.Red
        Me.btnProduction.FillColor.FillColorA = System.Drawing.Color.Gold
        Me.btnProduction.FillColor.FillColorB = System.Drawing.Color.Yellow
        Me.btnProduction.FillColor.FillColorC = System.Drawing.Color.OrangeRed
        Me.btnProduction.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnProduction.ForeColor = System.Drawing.Color.Black
        Me.btnProduction.Location = New System.Drawing.Point(505, 493)
        Me.btnProduction.Name = "btnProduction"
        Me.btnProduction.Size = New System.Drawing.Size(200, 35)
        Me.btnProduction.TabIndex = 125
        Me.btnProduction.Text = "Open Production Details"
        Me.btnProduction.TextShadow = System.Drawing.Color.Transparent
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "Narration"
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtNarration.EntryRange.DateMax = New Date(0L)
        Me.txtNarration.EntryRange.DateMin = New Date(0L)
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(185, 41)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(683, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 2
        '
        'frmStockJournal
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
        Me.ClientSize = New System.Drawing.Size(1002, 587)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNarration)
        Me.Controls.Add(Me.btnProduction)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtVouNum)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnConsumption)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStockJournal"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stock Journal"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.btnConsumption, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.DataGridView2, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.btnProduction, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents btnConsumption As HisabSys.Controls.xButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As HisabSys.Controls.DataGridView
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnProduction As HisabSys.Controls.xButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
End Class
End Namespace
