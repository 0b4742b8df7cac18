Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiscountChart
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
        Me.dgvMFGdiscount = New HisabSys.Controls.DataGridView()
        Me.dgvItemDiscount = New HisabSys.Controls.DataGridView()
        Me.txtTradeDiscount = New HisabSys.Controls.TxtBoxNum()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnReCreateMFGdisc = New HisabSys.Controls.CButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSaveMFGdiscount = New HisabSys.Controls.CButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtReturnDisc = New HisabSys.Controls.TxtBoxNum()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnDeleteItemDisc = New HisabSys.Controls.CButton()
        Me.btnSaveItemDisc = New HisabSys.Controls.CButton()
        Me.btnCreateItemDisc = New HisabSys.Controls.CButton()
        CType(Me.dgvMFGdiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvItemDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvMFGdiscount
        '
        Me.dgvMFGdiscount._RayDefaultState = False
        Me.dgvMFGdiscount.AllowUserToAddRows = False
        Me.dgvMFGdiscount.AlternateForeColor = System.Drawing.Color.Empty
        Me.dgvMFGdiscount.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMFGdiscount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMFGdiscount.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dgvMFGdiscount.ColImagesArray = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMFGdiscount.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvMFGdiscount.ColumnHeadersHeight = 23
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvMFGdiscount.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvMFGdiscount.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel1.BooleanFieldToFullRow = False
        ToExcel1.PromptForCompletion = True
        ToExcel1.PromptForSaveFile = False
        ToExcel1.SubTitle = ""
        ToExcel1.Title = ""
        ToExcel1.TransitToFullRow = False
        Me.dgvMFGdiscount.ExcelOptions = ToExcel1
        Me.dgvMFGdiscount.Location = New System.Drawing.Point(12, 115)
        Me.dgvMFGdiscount.Name = "dgvMFGdiscount"
        DGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter1.DocName = Nothing
        DGVPrinter1.Footer = Nothing
        DGVPrinter1.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.FooterColor = System.Drawing.Color.Black
        DGVPrinter1.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.FooterFormat = StringFormat1
        DGVPrinter1.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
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
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.PageNumberFormat = StringFormat2
        DGVPrinter1.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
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
        DGVPrinter1.PreviewZoom = HisabSys.ePreviewZoom.z75
        DGVPrinter1.PrintColumnHeaders = Nothing
        DGVPrinter1.PrinterName = Nothing
        DGVPrinter1.PrintFooter = True
        DGVPrinter1.PrintHeader = True
        DGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter1.PrintPreviewZoom = 1.0R
        DGVPrinter1.PrintRowHeaders = False
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter1.RowHeaderCellStyle = Nothing
        DGVPrinter1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter1.ShowTotalPageNumber = False
        DGVPrinter1.SkipColumns = ""
        DGVPrinter1.SubTitle = Nothing
        DGVPrinter1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter1.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.SubTitleFormat = StringFormat3
        DGVPrinter1.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.SubTitleSpacing = 0!
        DGVPrinter1.SummryPanel = Nothing
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter1.Title = Nothing
        DGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.TitleColor = System.Drawing.Color.Black
        DGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.TitleFormat = StringFormat4
        DGVPrinter1.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.TitleSpacing = 0!
        Me.dgvMFGdiscount.PrintOptions = DGVPrinter1
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMFGdiscount.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvMFGdiscount.RowHeadersWidth = 41
        Me.dgvMFGdiscount.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMFGdiscount.Size = New System.Drawing.Size(466, 299)
        Me.dgvMFGdiscount.SumColumns = Nothing
        Me.dgvMFGdiscount.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.dgvMFGdiscount.TabIndex = 2
        Me.dgvMFGdiscount.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.dgvMFGdiscount.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'dgvItemDiscount
        '
        Me.dgvItemDiscount._RayDefaultState = False
        Me.dgvItemDiscount.AllowUserToAddRows = False
        Me.dgvItemDiscount.AlternateForeColor = System.Drawing.Color.Empty
        Me.dgvItemDiscount.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvItemDiscount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvItemDiscount.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dgvItemDiscount.ColImagesArray = Nothing
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvItemDiscount.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvItemDiscount.ColumnHeadersHeight = 23
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvItemDiscount.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvItemDiscount.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel2.BooleanFieldToFullRow = False
        ToExcel2.PromptForCompletion = True
        ToExcel2.PromptForSaveFile = False
        ToExcel2.SubTitle = ""
        ToExcel2.Title = ""
        ToExcel2.TransitToFullRow = False
        Me.dgvItemDiscount.ExcelOptions = ToExcel2
        Me.dgvItemDiscount.Location = New System.Drawing.Point(512, 12)
        Me.dgvItemDiscount.Name = "dgvItemDiscount"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter2.DocName = Nothing
        DGVPrinter2.Footer = Nothing
        DGVPrinter2.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.FooterColor = System.Drawing.Color.Black
        DGVPrinter2.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat5.Alignment = System.Drawing.StringAlignment.Center
        StringFormat5.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat5.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat5.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat5.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.FooterFormat = StringFormat5
        DGVPrinter2.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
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
        StringFormat6.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat6.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat6.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat6.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.PageNumberFormat = StringFormat6
        DGVPrinter2.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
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
        DGVPrinter2.PreviewZoom = HisabSys.ePreviewZoom.z75
        DGVPrinter2.PrintColumnHeaders = Nothing
        DGVPrinter2.PrinterName = Nothing
        DGVPrinter2.PrintFooter = True
        DGVPrinter2.PrintHeader = True
        DGVPrinter2.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter2.PrintPreviewZoom = 1.0R
        DGVPrinter2.PrintRowHeaders = False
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
        StringFormat7.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat7.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat7.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat7.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.SubTitleFormat = StringFormat7
        DGVPrinter2.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.SubTitleSpacing = 0!
        DGVPrinter2.SummryPanel = Nothing
        DGVPrinter2.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter2.Title = Nothing
        DGVPrinter2.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.TitleColor = System.Drawing.Color.Black
        DGVPrinter2.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat8.Alignment = System.Drawing.StringAlignment.Center
        StringFormat8.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat8.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat8.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat8.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.TitleFormat = StringFormat8
        DGVPrinter2.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.TitleSpacing = 0!
        Me.dgvItemDiscount.PrintOptions = DGVPrinter2
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvItemDiscount.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvItemDiscount.RowHeadersWidth = 41
        Me.dgvItemDiscount.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvItemDiscount.Size = New System.Drawing.Size(587, 366)
        Me.dgvItemDiscount.SumColumns = Nothing
        Me.dgvItemDiscount.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.dgvItemDiscount.TabIndex = 5
        Me.dgvItemDiscount.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.dgvItemDiscount.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'txtTradeDiscount
        '
        Me.txtTradeDiscount.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTradeDiscount.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtTradeDiscount.EntryNumber.DecimalLength = 1
        Me.txtTradeDiscount.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtTradeDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTradeDiscount.IsChangedByDesigner = True
        Me.txtTradeDiscount.Location = New System.Drawing.Point(276, 47)
        Me.txtTradeDiscount.Name = "txtTradeDiscount"
        Me.txtTradeDiscount.Size = New System.Drawing.Size(100, 29)
        Me.txtTradeDiscount.StatusBarText.StatusBarText = Nothing
        Me.txtTradeDiscount.TabIndex = 0
        Me.txtTradeDiscount.Text = "0.0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 24)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = ".."
        '
        'btnReCreateMFGdisc
        '
        Me.btnReCreateMFGdisc.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnReCreateMFGdisc.Border.Color = System.Drawing.Color.DimGray
        Me.btnReCreateMFGdisc.Border.ModeOn = True
        Me.btnReCreateMFGdisc.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnReCreateMFGdisc.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnReCreateMFGdisc.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnReCreateMFGdisc.ForeColor = System.Drawing.Color.White
        Me.btnReCreateMFGdisc.ImageIndex = 0
        Me.btnReCreateMFGdisc.IsClicked = False
        Me.btnReCreateMFGdisc.Location = New System.Drawing.Point(12, 420)
        Me.btnReCreateMFGdisc.Name = "btnReCreateMFGdisc"
        Me.btnReCreateMFGdisc.Size = New System.Drawing.Size(235, 38)
        Me.btnReCreateMFGdisc.TabIndex = 3
        Me.btnReCreateMFGdisc.Text = "Recreate MFG Discount"
        Me.btnReCreateMFGdisc.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Set trade discount to"
        '
        'btnSaveMFGdiscount
        '
        Me.btnSaveMFGdiscount.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSaveMFGdiscount.Border.Color = System.Drawing.Color.DimGray
        Me.btnSaveMFGdiscount.Border.ModeOn = True
        Me.btnSaveMFGdiscount.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSaveMFGdiscount.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnSaveMFGdiscount.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnSaveMFGdiscount.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSaveMFGdiscount.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveMFGdiscount.ForeColor = System.Drawing.Color.Black
        Me.btnSaveMFGdiscount.ImageIndex = 0
        Me.btnSaveMFGdiscount.IsClicked = False
        Me.btnSaveMFGdiscount.Location = New System.Drawing.Point(253, 420)
        Me.btnSaveMFGdiscount.Name = "btnSaveMFGdiscount"
        Me.btnSaveMFGdiscount.Size = New System.Drawing.Size(225, 38)
        Me.btnSaveMFGdiscount.TabIndex = 4
        Me.btnSaveMFGdiscount.Text = "Save MFG Discount Chart"
        Me.btnSaveMFGdiscount.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(187, 24)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Set return discount to"
        '
        'txtReturnDisc
        '
        Me.txtReturnDisc.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtReturnDisc.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtReturnDisc.EntryNumber.DecimalLength = 1
        Me.txtReturnDisc.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtReturnDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReturnDisc.IsChangedByDesigner = True
        Me.txtReturnDisc.Location = New System.Drawing.Point(277, 82)
        Me.txtReturnDisc.Name = "txtReturnDisc"
        Me.txtReturnDisc.Size = New System.Drawing.Size(100, 29)
        Me.txtReturnDisc.StatusBarText.StatusBarText = Nothing
        Me.txtReturnDisc.TabIndex = 1
        Me.txtReturnDisc.Text = "0.0"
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
        Me.btnExit.Location = New System.Drawing.Point(961, 456)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(138, 38)
        Me.btnExit.TabIndex = 9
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
        Me.btnDelete.Location = New System.Drawing.Point(12, 464)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(230, 36)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "Delete all MFG Discount"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnDeleteItemDisc
        '
        Me.btnDeleteItemDisc.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnDeleteItemDisc.Border.Color = System.Drawing.Color.DimGray
        Me.btnDeleteItemDisc.Border.ModeOn = True
        Me.btnDeleteItemDisc.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDeleteItemDisc.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDeleteItemDisc.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDeleteItemDisc.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnDeleteItemDisc.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDeleteItemDisc.ForeColor = System.Drawing.Color.Black
        Me.btnDeleteItemDisc.ImageIndex = 0
        Me.btnDeleteItemDisc.IsClicked = False
        Me.btnDeleteItemDisc.Location = New System.Drawing.Point(513, 428)
        Me.btnDeleteItemDisc.Name = "btnDeleteItemDisc"
        Me.btnDeleteItemDisc.Size = New System.Drawing.Size(230, 36)
        Me.btnDeleteItemDisc.TabIndex = 13
        Me.btnDeleteItemDisc.Text = "Delete all Item Discount"
        Me.btnDeleteItemDisc.UseVisualStyleBackColor = True
        '
        'btnSaveItemDisc
        '
        Me.btnSaveItemDisc.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSaveItemDisc.Border.Color = System.Drawing.Color.DimGray
        Me.btnSaveItemDisc.Border.ModeOn = True
        Me.btnSaveItemDisc.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSaveItemDisc.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnSaveItemDisc.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnSaveItemDisc.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSaveItemDisc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveItemDisc.ForeColor = System.Drawing.Color.Black
        Me.btnSaveItemDisc.ImageIndex = 0
        Me.btnSaveItemDisc.IsClicked = False
        Me.btnSaveItemDisc.Location = New System.Drawing.Point(874, 384)
        Me.btnSaveItemDisc.Name = "btnSaveItemDisc"
        Me.btnSaveItemDisc.Size = New System.Drawing.Size(225, 38)
        Me.btnSaveItemDisc.TabIndex = 12
        Me.btnSaveItemDisc.Text = "Save Item Discount Chart"
        Me.btnSaveItemDisc.UseVisualStyleBackColor = True
        '
        'btnCreateItemDisc
        '
        Me.btnCreateItemDisc.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnCreateItemDisc.Border.Color = System.Drawing.Color.DimGray
        Me.btnCreateItemDisc.Border.ModeOn = True
        Me.btnCreateItemDisc.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCreateItemDisc.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnCreateItemDisc.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCreateItemDisc.ForeColor = System.Drawing.Color.White
        Me.btnCreateItemDisc.ImageIndex = 0
        Me.btnCreateItemDisc.IsClicked = False
        Me.btnCreateItemDisc.Location = New System.Drawing.Point(513, 384)
        Me.btnCreateItemDisc.Name = "btnCreateItemDisc"
        Me.btnCreateItemDisc.Size = New System.Drawing.Size(235, 38)
        Me.btnCreateItemDisc.TabIndex = 11
        Me.btnCreateItemDisc.Text = "Recreate Item Discount"
        Me.btnCreateItemDisc.UseVisualStyleBackColor = True
        '
        'frmDiscountChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1111, 506)
        Me.Controls.Add(Me.btnDeleteItemDisc)
        Me.Controls.Add(Me.btnSaveItemDisc)
        Me.Controls.Add(Me.btnCreateItemDisc)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtReturnDisc)
        Me.Controls.Add(Me.btnSaveMFGdiscount)
        Me.Controls.Add(Me.btnReCreateMFGdisc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTradeDiscount)
        Me.Controls.Add(Me.dgvItemDiscount)
        Me.Controls.Add(Me.dgvMFGdiscount)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmDiscountChart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Discount Chart"
        CType(Me.dgvMFGdiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvItemDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvMFGdiscount As HisabSys.Controls.DataGridView
    Friend WithEvents dgvItemDiscount As HisabSys.Controls.DataGridView
    Friend WithEvents txtTradeDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnReCreateMFGdisc As HisabSys.Controls.CButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSaveMFGdiscount As HisabSys.Controls.CButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtReturnDisc As HisabSys.Controls.TxtBoxNum
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnDeleteItemDisc As HisabSys.Controls.CButton
    Friend WithEvents btnSaveItemDisc As HisabSys.Controls.CButton
    Friend WithEvents btnCreateItemDisc As HisabSys.Controls.CButton
End Class
End Namespace
