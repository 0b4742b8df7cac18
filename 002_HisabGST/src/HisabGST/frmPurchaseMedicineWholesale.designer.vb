Namespace HisabGST
Partial Class frmPurchaseMedicineWholesale
    Inherits HisabSys.oFormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel3 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPurchaseMedicineWholesale))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.txtDrAmt = New HisabSys.Controls.TxtBoxNum()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.btnOpenDetails = New HisabSys.Controls.xButton()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.txtRoundOffAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtLessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddDescription = New HisabSys.Controls.TxtBox()
        Me.txtLessDescription = New HisabSys.Controls.TxtBox()
        Me.txtGrossPurchase = New HisabSys.Controls.TxtBoxNum()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.txtVAT = New HisabSys.Controls.TxtBoxNum()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.CButton2 = New HisabSys.Controls.CButton()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.btnCashbook = New HisabSys.Controls.CButton()
        Me.btnLedger = New HisabSys.Controls.CButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCess = New HisabSys.Controls.TxtBoxNum()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtTransportDate = New HisabSys.Controls.TxtBoxDt()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtPKG = New HisabSys.Controls.TxtBoxNum()
        Me.txtLRNo = New HisabSys.Controls.TxtBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDocThru = New HisabSys.Controls.TxtBox()
        Me.lblTranporter = New System.Windows.Forms.Label()
        Me.cboTransport = New HisabSys.Controls.CboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txttcs = New HisabSys.Controls.TxtBoxNum()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtAddlCess = New HisabSys.Controls.TxtBoxNum()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.txtVouNum
        Me.oAEM1.FocusForEdit = Me.txtVouNum
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtVouNum.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtVouNum.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(119, 9)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(245, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 0
        Me.txtVouNum.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(226, 445)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(578, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 12
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.ShowErrorIcon = False
        Me.txtDrAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtDrAmt.Location = New System.Drawing.Point(136, 480)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtDrAmt.Size = New System.Drawing.Size(94, 26)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 32
        Me.txtDrAmt.Text = "0.00"
        Me.txtDrAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtDrAmt.VfpLike = True
        '
        'cboCrAc
        '
        Me.cboCrAc.DataFillProperty.Sql = Nothing
        Me.cboCrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrAc.EntryValidity.Required = True
        Me.cboCrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrAc.IntegralHeight = False
        Me.cboCrAc.IsChangedByDesigner = True
        Me.cboCrAc.Location = New System.Drawing.Point(683, 6)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.Size = New System.Drawing.Size(382, 30)
        Me.cboCrAc.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Location = New System.Drawing.Point(528, 520)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 38)
        Me.Panel1.TabIndex = 13
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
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
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.Solid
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
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 1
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
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.Solid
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
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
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
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFind.Border.Color = System.Drawing.Color.DimGray
        Me.btnFind.Border.ModeOn = True
        Me.btnFind.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFind.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFind.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.Solid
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
        'btnOpenDetails
        '
        Me.btnOpenDetails.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnOpenDetails.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnOpenDetails.Location = New System.Drawing.Point(427, 524)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(95, 34)
        Me.btnOpenDetails.TabIndex = 14
        Me.btnOpenDetails.Text = "&Open Details"
        Me.btnOpenDetails.TextShadow = System.Drawing.Color.Transparent
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(109, 524)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 31)
        Me.RecNavigator1.TabIndex = 15
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColHeades.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColHeades.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.DataGridView1.ColHeades.HeadersHeight = 23
        Me.DataGridView1.ColHeades.HeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColImagesArray = Nothing
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 23
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        ToExcel3.BooleanFieldToFullRow = False
        ToExcel3.PromptForCompletion = True
        ToExcel3.PromptForSaveFile = False
        ToExcel3.SubTitle = ""
        ToExcel3.Title = ""
        ToExcel3.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel3
        Me.DataGridView1.Location = New System.Drawing.Point(8, 83)
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter1.DocName = Nothing
        DGVPrinter1.Footer = Nothing
        DGVPrinter1.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.FooterColor = System.Drawing.Color.Black
        DGVPrinter1.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.FooterFormat = StringFormat1
        DGVPrinter1.FooterFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.FooterSpacing = 0.0!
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
        StringFormat2.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.PageNumberFormat = StringFormat2
        DGVPrinter1.PageNumberFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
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
        DGVPrinter1.PrintColumnHeaders = New Boolean?()
        DGVPrinter1.PrinterName = Nothing
        DGVPrinter1.PrintFooter = True
        DGVPrinter1.PrintHeader = True
        DGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter1.PrintPreviewZoom = 1.0R
        DGVPrinter1.PrintRowHeaders = New Boolean?(False)
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = vbTab
        DGVPrinter1.RowHeaderCellStyle = Nothing
        DGVPrinter1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.CellHeight
        DGVPrinter1.ShowTotalPageNumber = False
        DGVPrinter1.SkipColumns = ""
        DGVPrinter1.SubTitle = Nothing
        DGVPrinter1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter1.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.SubTitleFormat = StringFormat3
        DGVPrinter1.SubTitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.SubTitleSpacing = 0.0!
        DGVPrinter1.SummryPanel = Nothing
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
        DGVPrinter1.Title = Nothing
        DGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.TitleColor = System.Drawing.Color.Black
        DGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.TitleFormat = StringFormat4
        DGVPrinter1.TitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.TitleSpacing = 0.0!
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
        Me.DataGridView1.RowHeadersWidth = 41
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(1062, 286)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 36
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'txtRoundOffAmt
        '
        Me.txtRoundOffAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRoundOffAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtRoundOffAmt.Calculator.SupportOn = True
        Me.txtRoundOffAmt.EntryNumber.DecimalLength = 2
        Me.txtRoundOffAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtRoundOffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtRoundOffAmt.Location = New System.Drawing.Point(932, 447)
        Me.txtRoundOffAmt.Name = "txtRoundOffAmt"
        Me.txtRoundOffAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtRoundOffAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtRoundOffAmt.StatusBarText.StatusBarText = Nothing
        Me.txtRoundOffAmt.TabIndex = 12
        Me.txtRoundOffAmt.Text = "0.00"
        Me.txtRoundOffAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtRoundOffAmt.VfpLike = True
        '
        'txtLessAmt
        '
        Me.txtLessAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLessAmt.Calculator.SupportOn = True
        Me.txtLessAmt.EntryNumber.DecimalLength = 2
        Me.txtLessAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtLessAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessAmt.Location = New System.Drawing.Point(932, 412)
        Me.txtLessAmt.Name = "txtLessAmt"
        Me.txtLessAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtLessAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtLessAmt.StatusBarText.StatusBarText = Nothing
        Me.txtLessAmt.TabIndex = 11
        Me.txtLessAmt.Text = "0.00"
        Me.txtLessAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtLessAmt.VfpLike = True
        '
        'txtAddAmt
        '
        Me.txtAddAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddAmt.Calculator.SupportOn = True
        Me.txtAddAmt.EntryNumber.DecimalLength = 2
        Me.txtAddAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtAddAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddAmt.Location = New System.Drawing.Point(932, 377)
        Me.txtAddAmt.Name = "txtAddAmt"
        Me.txtAddAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtAddAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtAddAmt.StatusBarText.StatusBarText = Nothing
        Me.txtAddAmt.TabIndex = 9
        Me.txtAddAmt.Text = "0.00"
        Me.txtAddAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtAddAmt.VfpLike = True
        '
        'txtAddDescription
        '
        Me.txtAddDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddDescription.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtAddDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtAddDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddDescription.Location = New System.Drawing.Point(226, 377)
        Me.txtAddDescription.Name = "txtAddDescription"
        Me.txtAddDescription.Size = New System.Drawing.Size(691, 29)
        Me.txtAddDescription.StatusBarText.StatusBarText = Nothing
        Me.txtAddDescription.TabIndex = 8
        '
        'txtLessDescription
        '
        Me.txtLessDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessDescription.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLessDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtLessDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtLessDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessDescription.Location = New System.Drawing.Point(226, 412)
        Me.txtLessDescription.Name = "txtLessDescription"
        Me.txtLessDescription.Size = New System.Drawing.Size(691, 29)
        Me.txtLessDescription.StatusBarText.StatusBarText = Nothing
        Me.txtLessDescription.TabIndex = 10
        '
        'txtGrossPurchase
        '
        Me.txtGrossPurchase.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossPurchase.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtGrossPurchase.EntryNumber.DecimalLength = 2
        Me.txtGrossPurchase.EntryValidity.ShowErrorIcon = False
        Me.txtGrossPurchase.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtGrossPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossPurchase.Location = New System.Drawing.Point(932, 480)
        Me.txtGrossPurchase.Name = "txtGrossPurchase"
        Me.txtGrossPurchase.NextKey = HisabSys.eNextByTab.Single
        Me.txtGrossPurchase.Size = New System.Drawing.Size(135, 29)
        Me.txtGrossPurchase.StatusBarText.StatusBarText = Nothing
        Me.txtGrossPurchase.TabIndex = 35
        Me.txtGrossPurchase.Text = "0.00"
        Me.txtGrossPurchase.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtGrossPurchase.VfpLike = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtJournalDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtJournalDt.EntryValidity.Required = True
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(505, 8)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.Required = True
        Me.dtJournalDt.Size = New System.Drawing.Size(94, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 1
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.Value = "null"
        '
        'txtVAT
        '
        Me.txtVAT.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVAT.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtVAT.EntryNumber.DecimalLength = 2
        Me.txtVAT.EntryValidity.ShowErrorIcon = False
        Me.txtVAT.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtVAT.Location = New System.Drawing.Point(276, 479)
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.NextKey = HisabSys.eNextByTab.Single
        Me.txtVAT.Size = New System.Drawing.Size(84, 26)
        Me.txtVAT.StatusBarText.StatusBarText = Nothing
        Me.txtVAT.TabIndex = 33
        Me.txtVAT.Text = "0.00"
        Me.txtVAT.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtVAT.VfpLike = True
        '
        'Panel3
        '
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Controls.Add(Me.CButton2)
        Me.Panel3.Controls.Add(Me.CButton1)
        Me.Panel3.Controls.Add(Me.btnCashbook)
        Me.Panel3.Controls.Add(Me.btnLedger)
        Me.Panel3.Location = New System.Drawing.Point(8, 373)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(93, 111)
        Me.Panel3.TabIndex = 60
        '
        'CButton2
        '
        Me.CButton2.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.CButton2.Border.Color = System.Drawing.Color.DimGray
        Me.CButton2.Border.ModeOn = True
        Me.CButton2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton2.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.CButton2.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.CButton2.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CButton2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton2.ForeColor = System.Drawing.Color.Black
        Me.CButton2.ImageIndex = 0
        Me.CButton2.IsClicked = False
        Me.CButton2.Location = New System.Drawing.Point(3, 130)
        Me.CButton2.Name = "CButton2"
        Me.CButton2.Size = New System.Drawing.Size(87, 33)
        Me.CButton2.TabIndex = 7
        Me.CButton2.Text = "&Cashbook"
        Me.CButton2.UseVisualStyleBackColor = True
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.CButton1.Border.Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = True
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.CButton1.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CButton1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CButton1.ForeColor = System.Drawing.Color.Black
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = False
        Me.CButton1.Location = New System.Drawing.Point(3, 74)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(87, 33)
        Me.CButton1.TabIndex = 6
        Me.CButton1.Text = "&Vendor"
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'btnCashbook
        '
        Me.btnCashbook.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnCashbook.Border.Color = System.Drawing.Color.DimGray
        Me.btnCashbook.Border.ModeOn = True
        Me.btnCashbook.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCashbook.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnCashbook.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnCashbook.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnCashbook.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCashbook.ForeColor = System.Drawing.Color.Black
        Me.btnCashbook.ImageIndex = 0
        Me.btnCashbook.IsClicked = False
        Me.btnCashbook.Location = New System.Drawing.Point(3, 38)
        Me.btnCashbook.Name = "btnCashbook"
        Me.btnCashbook.Size = New System.Drawing.Size(87, 33)
        Me.btnCashbook.TabIndex = 6
        Me.btnCashbook.Text = "&Cashbook"
        Me.btnCashbook.UseVisualStyleBackColor = True
        '
        'btnLedger
        '
        Me.btnLedger.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnLedger.Border.Color = System.Drawing.Color.DimGray
        Me.btnLedger.Border.ModeOn = True
        Me.btnLedger.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnLedger.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnLedger.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnLedger.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnLedger.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnLedger.ForeColor = System.Drawing.Color.Black
        Me.btnLedger.ImageIndex = 0
        Me.btnLedger.IsClicked = False
        Me.btnLedger.Location = New System.Drawing.Point(3, 3)
        Me.btnLedger.Name = "btnLedger"
        Me.btnLedger.Size = New System.Drawing.Size(87, 33)
        Me.btnLedger.TabIndex = 0
        Me.btnLedger.Text = "Led&ger"
        Me.btnLedger.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(108, 24)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Bill Number"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(369, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 24)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Purchase Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 484)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 24)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Purchase Amt"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(233, 482)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 24)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Tax"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(101, 380)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 24)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Add"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(103, 415)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 24)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Less"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(102, 446)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 24)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Narration"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(806, 450)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 24)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Rounded Off"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(805, 483)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 24)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Nett Purchase"
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.ForeColor = System.Drawing.Color.DarkRed
        Me.lblVendor.Location = New System.Drawing.Point(606, 11)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(73, 24)
        Me.lblVendor.TabIndex = 19
        Me.lblVendor.Text = "Vendor"
        '
        'btnFilter
        '
        Me.btnFilter.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFilter.Border.Color = System.Drawing.Color.DimGray
        Me.btnFilter.Border.ModeOn = True
        Me.btnFilter.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFilter.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFilter.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFilter.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnFilter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilter.ForeColor = System.Drawing.Color.Black
        Me.btnFilter.ImageIndex = 0
        Me.btnFilter.IsClicked = False
        Me.btnFilter.Location = New System.Drawing.Point(11, 511)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(87, 47)
        Me.btnFilter.TabIndex = 16
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(363, 482)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 24)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Cess"
        '
        'txtCess
        '
        Me.txtCess.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCess.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtCess.EntryNumber.DecimalLength = 2
        Me.txtCess.EntryValidity.ShowErrorIcon = False
        Me.txtCess.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtCess.Location = New System.Drawing.Point(415, 478)
        Me.txtCess.Name = "txtCess"
        Me.txtCess.NextKey = HisabSys.eNextByTab.Single
        Me.txtCess.Size = New System.Drawing.Size(77, 26)
        Me.txtCess.StatusBarText.StatusBarText = Nothing
        Me.txtCess.TabIndex = 34
        Me.txtCess.Text = "0.00"
        Me.txtCess.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtCess.VfpLike = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(111, 24)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Date of Ship"
        '
        'dtTransportDate
        '
        Me.dtTransportDate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtTransportDate.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtTransportDate.CenturyBySystem = False
        Me.dtTransportDate.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtTransportDate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtTransportDate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtTransportDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTransportDate.IsChangedByDesigner = True
        Me.dtTransportDate.Location = New System.Drawing.Point(118, 48)
        Me.dtTransportDate.Name = "dtTransportDate"
        Me.dtTransportDate.NextKey = HisabSys.eNextByTab.Auto
        Me.dtTransportDate.Size = New System.Drawing.Size(90, 29)
        Me.dtTransportDate.StatusBarText.StatusBarText = Nothing
        Me.dtTransportDate.TabIndex = 3
        Me.dtTransportDate.Text = "__/__/__"
        Me.dtTransportDate.Value = "null"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(211, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 24)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "LR No"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(398, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 24)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "PKT"
        '
        'txtPKG
        '
        Me.txtPKG.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPKG.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtPKG.EntryNumber.AllowNegative = False
        Me.txtPKG.EntryValidity.ShowErrorIcon = False
        Me.txtPKG.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Integers
        Me.txtPKG.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtPKG.Location = New System.Drawing.Point(447, 48)
        Me.txtPKG.Name = "txtPKG"
        Me.txtPKG.NextKey = HisabSys.eNextByTab.Single
        Me.txtPKG.Size = New System.Drawing.Size(50, 29)
        Me.txtPKG.StatusBarText.StatusBarText = Nothing
        Me.txtPKG.TabIndex = 5
        Me.txtPKG.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'txtLRNo
        '
        Me.txtLRNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLRNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLRNo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtLRNo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtLRNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLRNo.Location = New System.Drawing.Point(275, 48)
        Me.txtLRNo.Name = "txtLRNo"
        Me.txtLRNo.Size = New System.Drawing.Size(120, 29)
        Me.txtLRNo.StatusBarText.StatusBarText = Nothing
        Me.txtLRNo.TabIndex = 4
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(501, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 24)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Doc"
        '
        'txtDocThru
        '
        Me.txtDocThru.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDocThru.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDocThru.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtDocThru.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtDocThru.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDocThru.Location = New System.Drawing.Point(549, 48)
        Me.txtDocThru.Name = "txtDocThru"
        Me.txtDocThru.Size = New System.Drawing.Size(175, 29)
        Me.txtDocThru.StatusBarText.StatusBarText = Nothing
        Me.txtDocThru.TabIndex = 6
        '
        'lblTranporter
        '
        Me.lblTranporter.AutoSize = True
        Me.lblTranporter.BackColor = System.Drawing.Color.Transparent
        Me.lblTranporter.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTranporter.ForeColor = System.Drawing.Color.DarkRed
        Me.lblTranporter.Location = New System.Drawing.Point(728, 51)
        Me.lblTranporter.Name = "lblTranporter"
        Me.lblTranporter.Size = New System.Drawing.Size(107, 24)
        Me.lblTranporter.TabIndex = 62
        Me.lblTranporter.Text = "Transporter"
        '
        'cboTransport
        '
        Me.cboTransport.DataFillProperty.Sql = Nothing
        Me.cboTransport.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTransport.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTransport.IntegralHeight = False
        Me.cboTransport.Location = New System.Drawing.Point(833, 47)
        Me.cboTransport.Name = "cboTransport"
        Me.cboTransport.NextKey = HisabSys.eNextByTab.Auto
        Me.cboTransport.Size = New System.Drawing.Size(234, 30)
        Me.cboTransport.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(666, 482)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 24)
        Me.Label15.TabIndex = 63
        Me.Label15.Text = "TCS"
        '
        'txttcs
        '
        Me.txttcs.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txttcs.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txttcs.EntryNumber.DecimalLength = 2
        Me.txttcs.EntryValidity.ShowErrorIcon = False
        Me.txttcs.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txttcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txttcs.Location = New System.Drawing.Point(713, 479)
        Me.txttcs.Name = "txttcs"
        Me.txttcs.NextKey = HisabSys.eNextByTab.Single
        Me.txttcs.Size = New System.Drawing.Size(90, 26)
        Me.txttcs.StatusBarText.StatusBarText = Nothing
        Me.txttcs.TabIndex = 64
        Me.txttcs.Text = "0.00"
        Me.txttcs.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txttcs.VfpLike = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(492, 481)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 24)
        Me.Label16.TabIndex = 65
        Me.Label16.Text = "Addl Cess"
        '
        'txtAddlCess
        '
        Me.txtAddlCess.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddlCess.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddlCess.EntryNumber.DecimalLength = 2
        Me.txtAddlCess.EntryValidity.ShowErrorIcon = False
        Me.txtAddlCess.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtAddlCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtAddlCess.Location = New System.Drawing.Point(588, 477)
        Me.txtAddlCess.Name = "txtAddlCess"
        Me.txtAddlCess.NextKey = HisabSys.eNextByTab.Single
        Me.txtAddlCess.Size = New System.Drawing.Size(77, 26)
        Me.txtAddlCess.StatusBarText.StatusBarText = Nothing
        Me.txtAddlCess.TabIndex = 66
        Me.txtAddlCess.Text = "0.00"
        Me.txtAddlCess.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtAddlCess.VfpLike = True
        '
        'frmPurchaseMedicineWholesale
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
        Me.ClientSize = New System.Drawing.Size(1077, 561)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtAddlCess)
        Me.Controls.Add(Me.txttcs)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblTranporter)
        Me.Controls.Add(Me.cboTransport)
        Me.Controls.Add(Me.txtDocThru)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtLRNo)
        Me.Controls.Add(Me.txtPKG)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.dtTransportDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCess)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtVAT)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.txtAddAmt)
        Me.Controls.Add(Me.txtLessAmt)
        Me.Controls.Add(Me.txtRoundOffAmt)
        Me.Controls.Add(Me.txtGrossPurchase)
        Me.Controls.Add(Me.txtDrAmt)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnOpenDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtLessDescription)
        Me.Controls.Add(Me.txtAddDescription)
        Me.Controls.Add(Me.txtNarration)
        Me.Controls.Add(Me.cboCrAc)
        Me.Controls.Add(Me.txtVouNum)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPurchaseMedicineWholesale"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboCrAc, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.txtAddDescription, 0)
        Me.Controls.SetChildIndex(Me.txtLessDescription, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.btnOpenDetails, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtDrAmt, 0)
        Me.Controls.SetChildIndex(Me.txtGrossPurchase, 0)
        Me.Controls.SetChildIndex(Me.txtRoundOffAmt, 0)
        Me.Controls.SetChildIndex(Me.txtLessAmt, 0)
        Me.Controls.SetChildIndex(Me.txtAddAmt, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.txtVAT, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.lblVendor, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtCess, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.dtTransportDate, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.txtPKG, 0)
        Me.Controls.SetChildIndex(Me.txtLRNo, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.txtDocThru, 0)
        Me.Controls.SetChildIndex(Me.cboTransport, 0)
        Me.Controls.SetChildIndex(Me.lblTranporter, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.txttcs, 0)
        Me.Controls.SetChildIndex(Me.txtAddlCess, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
