Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemConsumption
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ToExcel4 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel
        Dim DGVPrinter1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItemConsumption))
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController
        Me.Panel13 = New HisabSys.Controls.Panel
        Me.btnExit = New HisabSys.Controls.CButton
        Me.btnDelete = New HisabSys.Controls.CButton
        Me.btnEdit = New HisabSys.Controls.CButton
        Me.btnAdd = New HisabSys.Controls.CButton
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtNetAmt = New HisabSys.Controls.TxtBoxNum
        Me.DataGridView1 = New HisabSys.Controls.DataGridView
        Me.btnPurchase = New HisabSys.Controls.xButton
        Me.btnItem = New HisabSys.Controls.xButton
        Me.txtProductName = New HisabSys.Controls.TxtBox
        Me.txtQty = New HisabSys.Controls.TxtBoxNum
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum
        Me.txtBatch = New HisabSys.Controls.TxtBox
        Me.LabelBatch = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.lblBillRate = New System.Windows.Forms.Label
        Me.lblUnit = New HisabSys.Controls.LabelSp
        Me.lblBin = New HisabSys.Controls.LabelSp
        Me.Panel13.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(526, 217)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 20
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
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
        Me.Panel13.Location = New System.Drawing.Point(527, 253)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(307, 37)
        Me.Panel13.TabIndex = 19
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(447, 173)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(96, 18)
        Me.Label25.TabIndex = 45
        Me.Label25.Text = "Net Amount"
        '
        'txtNetAmt
        '
        Me.txtNetAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNetAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNetAmt.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtNetAmt.DisabledColors.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtNetAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetAmt.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.txtNetAmt.IsChangedByDesigner = True
        Me.txtNetAmt.Location = New System.Drawing.Point(561, 166)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtNetAmt.Size = New System.Drawing.Size(96, 29)
        Me.txtNetAmt.StatusBarText.StatusBarText = Nothing
        Me.txtNetAmt.TabIndex = 17
        Me.txtNetAmt.Text = "0.00"
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColImagesArray = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 23
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        ToExcel4.BooleanFieldToFullRow = False
        ToExcel4.PromptForCompletion = True
        ToExcel4.PromptForSaveFile = False
        ToExcel4.SubTitle = ""
        ToExcel4.Title = ""
        ToExcel4.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel4
        Me.DataGridView1.Location = New System.Drawing.Point(5, 5)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.CellFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        DGVPrinter1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.Porportional
        DGVPrinter1.DocName = Nothing
        DGVPrinter1.Footer = Nothing
        DGVPrinter1.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.FooterColor = System.Drawing.Color.Black
        DGVPrinter1.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.FooterFormat = StringFormat1
        DGVPrinter1.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        DGVPrinter1.FooterSpacing = 0.0!
        DGVPrinter1.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter1.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.HeaderCellFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        DGVPrinter1.HeaderColorCustom = False
        DGVPrinter1.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter1.KeepRowsTogether = True
        DGVPrinter1.Owner = Nothing
        DGVPrinter1.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter1.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter1.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat2.Alignment = System.Drawing.StringAlignment.Far
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.PageNumberFormat = StringFormat2
        DGVPrinter1.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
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
        DGVPrinter1.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter1.PrintColumnHeaders = Nothing
        DGVPrinter1.PrinterName = Nothing
        DGVPrinter1.PrintFooter = True
        DGVPrinter1.PrintHeader = True
        DGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter1.PrintPreviewZoom = 1
        DGVPrinter1.PrintRowHeaders = False
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = ControlChars.Tab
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
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.SubTitleFormat = StringFormat3
        DGVPrinter1.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        DGVPrinter1.SubTitleSpacing = 0.0!
        DGVPrinter1.SummryPanel = Nothing
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
        DGVPrinter1.Title = Nothing
        DGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.TitleColor = System.Drawing.Color.Black
        DGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.TitleFormat = StringFormat4
        DGVPrinter1.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or CType(System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)), System.Drawing.StringFormatFlags)
        DGVPrinter1.TitleSpacing = 0.0!
        Me.DataGridView1.PrintOptions = DGVPrinter1
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersWidth = 41
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(422, 285)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 22
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'btnPurchase
        '
        Me.btnPurchase.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnPurchase.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnPurchase.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnPurchase.Corners.All = CType(2, Short)
        Me.btnPurchase.Corners.LowerLeft = CType(2, Short)
        Me.btnPurchase.Corners.LowerRight = CType(2, Short)
        Me.btnPurchase.Corners.UpperLeft = CType(2, Short)
        Me.btnPurchase.Corners.UpperRight = CType(2, Short)
        Me.btnPurchase.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPurchase.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPurchase.ForeColor = System.Drawing.Color.White
        Me.btnPurchase.Location = New System.Drawing.Point(826, 101)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(85, 28)
        Me.btnPurchase.TabIndex = 24
        Me.btnPurchase.Text = "P&urchase"
        '
        'btnItem
        '
        Me.btnItem.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnItem.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnItem.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnItem.Corners.All = CType(2, Short)
        Me.btnItem.Corners.LowerLeft = CType(2, Short)
        Me.btnItem.Corners.LowerRight = CType(2, Short)
        Me.btnItem.Corners.UpperLeft = CType(2, Short)
        Me.btnItem.Corners.UpperRight = CType(2, Short)
        Me.btnItem.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnItem.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnItem.ForeColor = System.Drawing.Color.White
        Me.btnItem.Location = New System.Drawing.Point(443, 3)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(108, 28)
        Me.btnItem.TabIndex = 23
        Me.btnItem.Text = "&Item"
        '
        'txtProductName
        '
        Me.txtProductName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtProductName.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtProductName.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtProductName.Enabled = False
        Me.txtProductName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtProductName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductName.Location = New System.Drawing.Point(561, 2)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(351, 29)
        Me.txtProductName.StatusBarText.StatusBarText = Nothing
        Me.txtProductName.TabIndex = 0
        '
        'txtQty
        '
        Me.txtQty.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtQty.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtQty.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtQty.EntryNumber.DecimalLength = 1
        Me.txtQty.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQty.IsChangedByDesigner = True
        Me.txtQty.Location = New System.Drawing.Point(561, 96)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(122, 29)
        Me.txtQty.StatusBarText.StatusBarText = Nothing
        Me.txtQty.TabIndex = 3
        Me.txtQty.Text = "0.0"
        Me.txtQty.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtQty.VfpLike = True
        '
        'txtBillRate
        '
        Me.txtBillRate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBillRate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtBillRate.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBillRate.EntryNumber.DecimalLength = 2
        Me.txtBillRate.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtBillRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillRate.IsChangedByDesigner = True
        Me.txtBillRate.Location = New System.Drawing.Point(561, 131)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.NextKey = HisabSys.eNextByTab.Single
        Me.txtBillRate.Size = New System.Drawing.Size(123, 29)
        Me.txtBillRate.StatusBarText.StatusBarText = Nothing
        Me.txtBillRate.TabIndex = 9
        Me.txtBillRate.Text = "0.00"
        Me.txtBillRate.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtBillRate.VfpLike = True
        '
        'txtBatch
        '
        Me.txtBatch.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBatch.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtBatch.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBatch.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBatch.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatch.Location = New System.Drawing.Point(561, 63)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(350, 29)
        Me.txtBatch.StatusBarText.StatusBarText = Nothing
        Me.txtBatch.TabIndex = 1
        Me.txtBatch.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'LabelBatch
        '
        Me.LabelBatch.AutoSize = True
        Me.LabelBatch.BackColor = System.Drawing.Color.Transparent
        Me.LabelBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBatch.Location = New System.Drawing.Point(447, 66)
        Me.LabelBatch.Name = "LabelBatch"
        Me.LabelBatch.Size = New System.Drawing.Size(109, 18)
        Me.LabelBatch.TabIndex = 44
        Me.LabelBatch.Text = "Batch / Serial"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(447, 101)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(70, 18)
        Me.Label29.TabIndex = 45
        Me.Label29.Text = "Quantity"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(1043, 247)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(93, 18)
        Me.Label40.TabIndex = 45
        Me.Label40.Text = "T. Disc (%)"
        '
        'lblBillRate
        '
        Me.lblBillRate.AutoSize = True
        Me.lblBillRate.BackColor = System.Drawing.Color.Transparent
        Me.lblBillRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBillRate.ForeColor = System.Drawing.Color.Red
        Me.lblBillRate.Location = New System.Drawing.Point(447, 137)
        Me.lblBillRate.Name = "lblBillRate"
        Me.lblBillRate.Size = New System.Drawing.Size(71, 18)
        Me.lblBillRate.TabIndex = 45
        Me.lblBillRate.Text = "Bill Rate"
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.ForeColor = System.Drawing.Color.Black
        Me.lblUnit.Location = New System.Drawing.Point(684, 101)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(38, 18)
        Me.lblUnit.TabIndex = 0
        Me.lblUnit.Text = "Unit"
        '
        'lblBin
        '
        Me.lblBin.AutoSize = True
        Me.lblBin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBin.Location = New System.Drawing.Point(736, 38)
        Me.lblBin.Name = "lblBin"
        Me.lblBin.Size = New System.Drawing.Size(32, 18)
        Me.lblBin.TabIndex = 98
        Me.lblBin.Text = "Bin"
        '
        'ItemConsumption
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
        Me.ClientSize = New System.Drawing.Size(916, 300)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.lblBin)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.lblBillRate)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.LabelBatch)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.btnItem)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Panel13)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ItemConsumption"
        Me.Opacity = 1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sale Details"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel13, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtBatch, 0)
        Me.Controls.SetChildIndex(Me.txtBillRate, 0)
        Me.Controls.SetChildIndex(Me.txtQty, 0)
        Me.Controls.SetChildIndex(Me.txtProductName, 0)
        Me.Controls.SetChildIndex(Me.btnItem, 0)
        Me.Controls.SetChildIndex(Me.btnPurchase, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.LabelBatch, 0)
        Me.Controls.SetChildIndex(Me.Label29, 0)
        Me.Controls.SetChildIndex(Me.lblUnit, 0)
        Me.Controls.SetChildIndex(Me.lblBillRate, 0)
        Me.Controls.SetChildIndex(Me.Label40, 0)
        Me.Controls.SetChildIndex(Me.lblBin, 0)
        Me.Controls.SetChildIndex(Me.txtNetAmt, 0)
        Me.Controls.SetChildIndex(Me.Label25, 0)
        Me.Panel13.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelBatch As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lblBillRate As System.Windows.Forms.Label
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblBin As HisabSys.Controls.LabelSp
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
End Namespace
