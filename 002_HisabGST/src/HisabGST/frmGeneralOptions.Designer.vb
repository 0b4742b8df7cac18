Namespace HisabGST
Partial Class frmGeneralOptions
    Inherits HisabSys.oFormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cBlendItems1 As HisabSys.cBlendItems = New HisabSys.cBlendItems()
        Dim cFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim cBlendItems2 As HisabSys.cBlendItems = New HisabSys.cBlendItems()
        Dim cFocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeneralOptions))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.tabGeneralOptions = New HisabSys.Controls.TbControl()
        Me.tabPgApperance = New System.Windows.Forms.TabPage()
        Me.ChkUseBarcodeBilling = New HisabSys.Controls.ChkBox()
        Me.ChkPrintBalanceOnBill = New HisabSys.Controls.ChkBox()
        Me.cboAutoBackup = New HisabSys.Controls.Cbo()
        Me.Label28 = New HisabSys.Controls.LabelSp()
        Me.chkPrintBillOnSale = New HisabSys.Controls.ChkBox()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtWarnExpiry = New HisabSys.Controls.TxtBoxNum()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.cboSaleRateType = New HisabSys.Controls.CboBox()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.cboDefaultUnit = New HisabSys.Controls.CboBox()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label16 = New HisabSys.Controls.LabelSp()
        Me.txtWarranty = New HisabSys.Controls.TxtBoxNum()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.Label14 = New HisabSys.Controls.LabelSp()
        Me.cboSalesTaxType = New HisabSys.Controls.CboBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.cboDecimalAmt = New HisabSys.Controls.CboBox()
        Me.cboDecimalQty = New HisabSys.Controls.CboBox()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.CboDosBillModel = New HisabSys.Controls.CboBox()
        Me.Label23 = New HisabSys.Controls.LabelSp()
        Me.TxtMaxBill = New HisabSys.Controls.TxtBoxNum()
        Me.Label22 = New HisabSys.Controls.LabelSp()
        Me.txtBillSuffix = New HisabSys.Controls.TxtBox()
        Me.Label17 = New HisabSys.Controls.LabelSp()
        Me.txtBillPrefix = New HisabSys.Controls.TxtBox()
        Me.Label30 = New HisabSys.Controls.LabelSp()
        Me.chkCustomerByRoute = New HisabSys.Controls.ChkBox()
        Me.Label20 = New HisabSys.Controls.LabelSp()
        Me.ChkSundryList = New HisabSys.Controls.ChkBox()
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.btnLptRemove = New System.Windows.Forms.Button()
        Me.cboPrinter = New HisabSys.Controls.CboBox()
        Me.grpBackcolor1 = New HisabSys.Controls.GrpBox()
        Me.lblNoColor = New HisabSys.Controls.LabelSp()
        Me.lblFillColorC = New HisabSys.Controls.LabelSp()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblFillColorB = New HisabSys.Controls.LabelSp()
        Me.lblFillColorA = New HisabSys.Controls.LabelSp()
        Me.lblFillColor = New HisabSys.Controls.LabelSp()
        Me.btnFillColorDefault = New HisabSys.Controls.CButton()
        Me.btnFillColor = New HisabSys.Controls.CButton()
        Me.btnFillColorRemove = New HisabSys.Controls.CButton()
        Me.btnFillColorA = New HisabSys.Controls.CButton()
        Me.btnFillColorB = New HisabSys.Controls.CButton()
        Me.cboLenearType = New HisabSys.Controls.Cbo()
        Me.btnFillColorC = New HisabSys.Controls.CButton()
        Me.cboFillType = New HisabSys.Controls.Cbo()
        Me.grpWallpaper1 = New HisabSys.Controls.GrpBox()
        Me.lblWallPic1 = New HisabSys.Controls.LabelSp()
        Me.lblNoWallPaper = New HisabSys.Controls.LabelSp()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cboBackPicLayout = New HisabSys.Controls.Cbo()
        Me.btnWallPaper = New HisabSys.Controls.CButton()
        Me.btnWallpaperRemove = New HisabSys.Controls.CButton()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.cboBusinessType = New HisabSys.Controls.CboBox()
        Me.Label26 = New HisabSys.Controls.LabelSp()
        Me.tabPgTaxDiscount = New System.Windows.Forms.TabPage()
        Me.Panel4 = New HisabSys.Controls.Panel()
        Me.TxtAutomaticDisc = New HisabSys.Controls.TxtBoxNum()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.txttcs = New HisabSys.Controls.TxtBoxNum()
        Me.lbltcs = New HisabSys.Controls.LabelSp()
        Me.ChkBoxSufferedTax = New HisabSys.Controls.ChkBox()
        Me.ChkBoxSupportCESS = New HisabSys.Controls.ChkBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.ChkUseHiddenDiscount = New HisabSys.Controls.ChkBox()
        Me.ChkRoundOffSales = New HisabSys.Controls.ChkBox()
        Me.cboSaleReturnDisc = New HisabSys.Controls.CboBox()
        Me.Label21 = New HisabSys.Controls.LabelSp()
        Me.ChkBoxTaxSalesReturn = New HisabSys.Controls.ChkBox()
        Me.chkTdisAfterIdisS = New HisabSys.Controls.ChkBox()
        Me.chkTaxOnFreeS = New HisabSys.Controls.ChkBox()
        Me.chkTaxAfterDiscS = New HisabSys.Controls.ChkBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.ChkRoundOffPurchase = New HisabSys.Controls.ChkBox()
        Me.chkTdisAfterIdisP = New HisabSys.Controls.ChkBox()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.chkTaxAfterDiscP = New HisabSys.Controls.ChkBox()
        Me.chkTaxOnFreeP = New HisabSys.Controls.ChkBox()
        Me.TabPrintFormat = New System.Windows.Forms.TabPage()
        Me.ChkPrintIRN = New HisabSys.Controls.ChkBox()
        Me.chkCostCentre = New HisabSys.Controls.ChkBox()
        Me.txtMailServer = New HisabSys.Controls.TxtBox()
        Me.LabelSp2 = New HisabSys.Controls.LabelSp()
        Me.TxtRemarks = New HisabSys.Controls.TxtBox()
        Me.Label29 = New HisabSys.Controls.LabelSp()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cboPurchaseBill = New HisabSys.Controls.CboBox()
        Me.Label27 = New HisabSys.Controls.LabelSp()
        Me.cboDrNote = New HisabSys.Controls.CboBox()
        Me.Label25 = New HisabSys.Controls.LabelSp()
        Me.cboCrNote = New HisabSys.Controls.CboBox()
        Me.Label24 = New HisabSys.Controls.LabelSp()
        Me.cboApprovalSlip = New HisabSys.Controls.CboBox()
        Me.Label19 = New HisabSys.Controls.LabelSp()
        Me.cboSaleBill = New HisabSys.Controls.CboBox()
        Me.Label18 = New HisabSys.Controls.LabelSp()
        Me.cboPrinterType = New HisabSys.Controls.CboBox()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.tabGeneralOptions.SuspendLayout()
        Me.tabPgApperance.SuspendLayout()
        Me.grpBackcolor1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWallpaper1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPgTaxDiscount.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPrintFormat.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        '
        'tabGeneralOptions
        '
        Me.tabGeneralOptions.Controls.Add(Me.tabPgApperance)
        Me.tabGeneralOptions.Controls.Add(Me.tabPgTaxDiscount)
        Me.tabGeneralOptions.Controls.Add(Me.TabPrintFormat)
        Me.tabGeneralOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabGeneralOptions.HotTrack = True
        Me.tabGeneralOptions.ItemSize = New System.Drawing.Size(200, 35)
        Me.tabGeneralOptions.Location = New System.Drawing.Point(2, 4)
        Me.tabGeneralOptions.Name = "tabGeneralOptions"
        Me.tabGeneralOptions.SelectedIndex = 0
        Me.tabGeneralOptions.Size = New System.Drawing.Size(1058, 405)
        Me.tabGeneralOptions.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabGeneralOptions.TabBackColor = System.Drawing.Color.Empty
        Me.tabGeneralOptions.TabIndex = 4
        Me.tabGeneralOptions.TabSelectdForeColor = System.Drawing.Color.Empty
        '
        'tabPgApperance
        '
        Me.tabPgApperance.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabPgApperance.Controls.Add(Me.ChkUseBarcodeBilling)
        Me.tabPgApperance.Controls.Add(Me.ChkPrintBalanceOnBill)
        Me.tabPgApperance.Controls.Add(Me.cboAutoBackup)
        Me.tabPgApperance.Controls.Add(Me.Label28)
        Me.tabPgApperance.Controls.Add(Me.chkPrintBillOnSale)
        Me.tabPgApperance.Controls.Add(Me.Label5)
        Me.tabPgApperance.Controls.Add(Me.txtWarnExpiry)
        Me.tabPgApperance.Controls.Add(Me.Label7)
        Me.tabPgApperance.Controls.Add(Me.cboSaleRateType)
        Me.tabPgApperance.Controls.Add(Me.Label8)
        Me.tabPgApperance.Controls.Add(Me.cboDefaultUnit)
        Me.tabPgApperance.Controls.Add(Me.Label6)
        Me.tabPgApperance.Controls.Add(Me.Label16)
        Me.tabPgApperance.Controls.Add(Me.txtWarranty)
        Me.tabPgApperance.Controls.Add(Me.Label15)
        Me.tabPgApperance.Controls.Add(Me.cboTaxPercent)
        Me.tabPgApperance.Controls.Add(Me.Label14)
        Me.tabPgApperance.Controls.Add(Me.cboSalesTaxType)
        Me.tabPgApperance.Controls.Add(Me.Label4)
        Me.tabPgApperance.Controls.Add(Me.cboDecimalAmt)
        Me.tabPgApperance.Controls.Add(Me.cboDecimalQty)
        Me.tabPgApperance.Controls.Add(Me.Label10)
        Me.tabPgApperance.Controls.Add(Me.Label9)
        Me.tabPgApperance.Controls.Add(Me.CboDosBillModel)
        Me.tabPgApperance.Controls.Add(Me.Label23)
        Me.tabPgApperance.Controls.Add(Me.TxtMaxBill)
        Me.tabPgApperance.Controls.Add(Me.Label22)
        Me.tabPgApperance.Controls.Add(Me.txtBillSuffix)
        Me.tabPgApperance.Controls.Add(Me.Label17)
        Me.tabPgApperance.Controls.Add(Me.txtBillPrefix)
        Me.tabPgApperance.Controls.Add(Me.Label30)
        Me.tabPgApperance.Controls.Add(Me.chkCustomerByRoute)
        Me.tabPgApperance.Controls.Add(Me.Label20)
        Me.tabPgApperance.Controls.Add(Me.ChkSundryList)
        Me.tabPgApperance.Controls.Add(Me.Label13)
        Me.tabPgApperance.Controls.Add(Me.btnLptRemove)
        Me.tabPgApperance.Controls.Add(Me.cboPrinter)
        Me.tabPgApperance.Controls.Add(Me.grpBackcolor1)
        Me.tabPgApperance.Controls.Add(Me.grpWallpaper1)
        Me.tabPgApperance.Controls.Add(Me.cboBusinessType)
        Me.tabPgApperance.Controls.Add(Me.Label26)
        Me.tabPgApperance.Location = New System.Drawing.Point(4, 39)
        Me.tabPgApperance.Name = "tabPgApperance"
        Me.tabPgApperance.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgApperance.Size = New System.Drawing.Size(1050, 362)
        Me.tabPgApperance.TabIndex = 0
        Me.tabPgApperance.Text = "General Options"
        '
        'ChkUseBarcodeBilling
        '
        Me.ChkUseBarcodeBilling.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseBarcodeBilling.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUseBarcodeBilling.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseBarcodeBilling.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkUseBarcodeBilling.Location = New System.Drawing.Point(273, 34)
        Me.ChkUseBarcodeBilling.Name = "ChkUseBarcodeBilling"
        Me.ChkUseBarcodeBilling.Size = New System.Drawing.Size(229, 34)
        Me.ChkUseBarcodeBilling.TabIndex = 112
        Me.ChkUseBarcodeBilling.Text = "Use Barcode Billing"
        Me.ChkUseBarcodeBilling.TextForNormal = "Use Barcode Billing"
        Me.ChkUseBarcodeBilling.UseVisualStyleBackColor = False
        '
        'ChkPrintBalanceOnBill
        '
        Me.ChkPrintBalanceOnBill.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintBalanceOnBill.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintBalanceOnBill.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintBalanceOnBill.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkPrintBalanceOnBill.Location = New System.Drawing.Point(507, 143)
        Me.ChkPrintBalanceOnBill.Name = "ChkPrintBalanceOnBill"
        Me.ChkPrintBalanceOnBill.Size = New System.Drawing.Size(277, 34)
        Me.ChkPrintBalanceOnBill.TabIndex = 111
        Me.ChkPrintBalanceOnBill.Text = "Print Ledger Balance on Bill"
        Me.ChkPrintBalanceOnBill.TextForNormal = "Print Ledger Balance on Bill"
        Me.ChkPrintBalanceOnBill.UseVisualStyleBackColor = False
        '
        'cboAutoBackup
        '
        Me.cboAutoBackup.DataFillProperty.Sql = Nothing
        Me.cboAutoBackup.DefaultValue = -1
        Me.cboAutoBackup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAutoBackup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAutoBackup.EntryValidity.RequiredSignShow = False
        Me.cboAutoBackup.EntryValidity.ShowErrorIcon = False
        Me.cboAutoBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAutoBackup.IntegralHeight = False
        Me.cboAutoBackup.IsChangedByDesigner = True
        Me.cboAutoBackup.Items.AddRange(New Object() {"None", "With Prompt", "Without Prompt"})
        Me.cboAutoBackup.Location = New System.Drawing.Point(198, 329)
        Me.cboAutoBackup.Name = "cboAutoBackup"
        Me.cboAutoBackup.Size = New System.Drawing.Size(217, 30)
        Me.cboAutoBackup.TabIndex = 110
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(6, 332)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(186, 23)
        Me.Label28.TabIndex = 109
        Me.Label28.Text = "Auto Backup"
        '
        'chkPrintBillOnSale
        '
        Me.chkPrintBillOnSale.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintBillOnSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintBillOnSale.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintBillOnSale.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkPrintBillOnSale.Location = New System.Drawing.Point(507, 111)
        Me.chkPrintBillOnSale.Name = "chkPrintBillOnSale"
        Me.chkPrintBillOnSale.Size = New System.Drawing.Size(277, 34)
        Me.chkPrintBillOnSale.TabIndex = 108
        Me.chkPrintBillOnSale.Text = "Print Bill on Every Sale"
        Me.chkPrintBillOnSale.TextForNormal = "Print Bill on Every Sale"
        Me.chkPrintBillOnSale.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(269, 299)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 23)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "days"
        '
        'txtWarnExpiry
        '
        Me.txtWarnExpiry.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtWarnExpiry.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtWarnExpiry.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtWarnExpiry.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Integers
        Me.txtWarnExpiry.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWarnExpiry.Location = New System.Drawing.Point(198, 297)
        Me.txtWarnExpiry.Name = "txtWarnExpiry"
        Me.txtWarnExpiry.NextKey = HisabSys.eNextByTab.Auto
        Me.txtWarnExpiry.Size = New System.Drawing.Size(65, 29)
        Me.txtWarnExpiry.StatusBarText.StatusBarText = Nothing
        Me.txtWarnExpiry.TabIndex = 106
        Me.txtWarnExpiry.VfpLike = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 297)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(186, 23)
        Me.Label7.TabIndex = 105
        Me.Label7.Text = "Warn Expiry within"
        '
        'cboSaleRateType
        '
        Me.cboSaleRateType.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSaleRateType.DataFillProperty.Sql = Nothing
        Me.cboSaleRateType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSaleRateType.EntryValidity.ShowErrorIcon = False
        Me.cboSaleRateType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSaleRateType.IntegralHeight = False
        Me.cboSaleRateType.IsChangedByDesigner = True
        Me.cboSaleRateType.Items.AddRange(New Object() {"User Defined", "Purchase Value", "MRP Ex GST", "MRP Inc GST"})
        Me.cboSaleRateType.Location = New System.Drawing.Point(198, 130)
        Me.cboSaleRateType.Name = "cboSaleRateType"
        Me.cboSaleRateType.Size = New System.Drawing.Size(217, 30)
        Me.cboSaleRateType.TabIndex = 104
        Me.cboSaleRateType.Text = "Choose any item..."
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(186, 23)
        Me.Label8.TabIndex = 103
        Me.Label8.Text = "Sale value will be"
        '
        'cboDefaultUnit
        '
        Me.cboDefaultUnit.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboDefaultUnit.DataFillProperty.Sql = Nothing
        Me.cboDefaultUnit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDefaultUnit.EntryValidity.ShowErrorIcon = False
        Me.cboDefaultUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDefaultUnit.IntegralHeight = False
        Me.cboDefaultUnit.IsChangedByDesigner = True
        Me.cboDefaultUnit.Items.AddRange(New Object() {"User Defined", "Purchase Value", "MRP"})
        Me.cboDefaultUnit.Location = New System.Drawing.Point(198, 166)
        Me.cboDefaultUnit.Name = "cboDefaultUnit"
        Me.cboDefaultUnit.Size = New System.Drawing.Size(217, 30)
        Me.cboDefaultUnit.TabIndex = 102
        Me.cboDefaultUnit.Text = "Choose any item..."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(186, 23)
        Me.Label6.TabIndex = 101
        Me.Label6.Text = "Default Unit"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(269, 267)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 23)
        Me.Label16.TabIndex = 100
        Me.Label16.Text = "days"
        '
        'txtWarranty
        '
        Me.txtWarranty.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtWarranty.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtWarranty.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtWarranty.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Integers
        Me.txtWarranty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWarranty.Location = New System.Drawing.Point(198, 265)
        Me.txtWarranty.Name = "txtWarranty"
        Me.txtWarranty.NextKey = HisabSys.eNextByTab.Auto
        Me.txtWarranty.Size = New System.Drawing.Size(65, 29)
        Me.txtWarranty.StatusBarText.StatusBarText = Nothing
        Me.txtWarranty.TabIndex = 99
        Me.txtWarranty.VfpLike = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 265)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(186, 23)
        Me.Label15.TabIndex = 98
        Me.Label15.Text = "Default Warranty"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboTaxPercent.DataFillProperty.Sql = Nothing
        Me.cboTaxPercent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTaxPercent.EntryValidity.ShowErrorIcon = False
        Me.cboTaxPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTaxPercent.IntegralHeight = False
        Me.cboTaxPercent.IsChangedByDesigner = True
        Me.cboTaxPercent.Items.AddRange(New Object() {"On Trade", "On MRP"})
        Me.cboTaxPercent.Location = New System.Drawing.Point(198, 233)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(217, 30)
        Me.cboTaxPercent.TabIndex = 97
        Me.cboTaxPercent.Text = "Choose any item..."
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 235)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(186, 23)
        Me.Label14.TabIndex = 96
        Me.Label14.Text = "Default Tax%"
        '
        'cboSalesTaxType
        '
        Me.cboSalesTaxType.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSalesTaxType.DataFillProperty.Sql = Nothing
        Me.cboSalesTaxType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSalesTaxType.EntryValidity.ShowErrorIcon = False
        Me.cboSalesTaxType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSalesTaxType.IntegralHeight = False
        Me.cboSalesTaxType.IsChangedByDesigner = True
        Me.cboSalesTaxType.Items.AddRange(New Object() {"On Trade", "On MRP"})
        Me.cboSalesTaxType.Location = New System.Drawing.Point(198, 201)
        Me.cboSalesTaxType.Name = "cboSalesTaxType"
        Me.cboSalesTaxType.Size = New System.Drawing.Size(217, 30)
        Me.cboSalesTaxType.TabIndex = 94
        Me.cboSalesTaxType.Text = "Choose any item..."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 203)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 23)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Sales tax type"
        '
        'cboDecimalAmt
        '
        Me.cboDecimalAmt.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboDecimalAmt.DataFillProperty.Sql = Nothing
        Me.cboDecimalAmt.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDecimalAmt.EntryValidity.ShowErrorIcon = False
        Me.cboDecimalAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalAmt.IntegralHeight = False
        Me.cboDecimalAmt.IsChangedByDesigner = True
        Me.cboDecimalAmt.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboDecimalAmt.Location = New System.Drawing.Point(737, 75)
        Me.cboDecimalAmt.Name = "cboDecimalAmt"
        Me.cboDecimalAmt.Size = New System.Drawing.Size(58, 30)
        Me.cboDecimalAmt.TabIndex = 90
        '
        'cboDecimalQty
        '
        Me.cboDecimalQty.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboDecimalQty.DataFillProperty.Sql = Nothing
        Me.cboDecimalQty.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDecimalQty.EntryValidity.ShowErrorIcon = False
        Me.cboDecimalQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalQty.IntegralHeight = False
        Me.cboDecimalQty.IsChangedByDesigner = True
        Me.cboDecimalQty.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboDecimalQty.Location = New System.Drawing.Point(737, 39)
        Me.cboDecimalQty.Name = "cboDecimalQty"
        Me.cboDecimalQty.Size = New System.Drawing.Size(58, 30)
        Me.cboDecimalQty.TabIndex = 91
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(508, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(221, 23)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "Decimal in Rates"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(508, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(221, 23)
        Me.Label9.TabIndex = 89
        Me.Label9.Text = "Decimal in Item Quantity"
        '
        'CboDosBillModel
        '
        Me.CboDosBillModel.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CboDosBillModel.DataFillProperty.Sql = Nothing
        Me.CboDosBillModel.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboDosBillModel.EntryValidity.ShowErrorIcon = False
        Me.CboDosBillModel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDosBillModel.IntegralHeight = False
        Me.CboDosBillModel.IsChangedByDesigner = True
        Me.CboDosBillModel.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7"})
        Me.CboDosBillModel.Location = New System.Drawing.Point(979, 143)
        Me.CboDosBillModel.Name = "CboDosBillModel"
        Me.CboDosBillModel.Size = New System.Drawing.Size(65, 30)
        Me.CboDosBillModel.TabIndex = 87
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(816, 143)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(156, 23)
        Me.Label23.TabIndex = 86
        Me.Label23.Text = "Dos Bill Model"
        '
        'TxtMaxBill
        '
        Me.TxtMaxBill.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMaxBill.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMaxBill.DefaultValue = "15"
        Me.TxtMaxBill.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtMaxBill.EntryNumber.AllowNegative = False
        Me.TxtMaxBill.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Integers
        Me.TxtMaxBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxBill.IsChangedByDesigner = True
        Me.TxtMaxBill.Location = New System.Drawing.Point(979, 106)
        Me.TxtMaxBill.Name = "TxtMaxBill"
        Me.TxtMaxBill.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtMaxBill.Size = New System.Drawing.Size(65, 29)
        Me.TxtMaxBill.StatusBarText.StatusBarText = Nothing
        Me.TxtMaxBill.TabIndex = 85
        Me.TxtMaxBill.VfpLike = True
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(815, 110)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(156, 23)
        Me.Label22.TabIndex = 84
        Me.Label22.Text = "Max Item in a Bill"
        '
        'txtBillSuffix
        '
        Me.txtBillSuffix.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBillSuffix.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtBillSuffix.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBillSuffix.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBillSuffix.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBillSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillSuffix.Location = New System.Drawing.Point(904, 71)
        Me.txtBillSuffix.Name = "txtBillSuffix"
        Me.txtBillSuffix.Size = New System.Drawing.Size(140, 29)
        Me.txtBillSuffix.StatusBarText.StatusBarText = Nothing
        Me.txtBillSuffix.TabIndex = 82
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(817, 77)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(78, 18)
        Me.Label17.TabIndex = 83
        Me.Label17.Text = "Bill Suffix"
        '
        'txtBillPrefix
        '
        Me.txtBillPrefix.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBillPrefix.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtBillPrefix.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBillPrefix.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBillPrefix.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBillPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillPrefix.Location = New System.Drawing.Point(904, 36)
        Me.txtBillPrefix.Name = "txtBillPrefix"
        Me.txtBillPrefix.Size = New System.Drawing.Size(140, 29)
        Me.txtBillPrefix.StatusBarText.StatusBarText = Nothing
        Me.txtBillPrefix.TabIndex = 80
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(817, 42)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 18)
        Me.Label30.TabIndex = 81
        Me.Label30.Text = "Bill Prefix"
        '
        'chkCustomerByRoute
        '
        Me.chkCustomerByRoute.BackColor = System.Drawing.Color.Transparent
        Me.chkCustomerByRoute.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomerByRoute.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkCustomerByRoute.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkCustomerByRoute.Location = New System.Drawing.Point(6, 94)
        Me.chkCustomerByRoute.Name = "chkCustomerByRoute"
        Me.chkCustomerByRoute.Size = New System.Drawing.Size(277, 34)
        Me.chkCustomerByRoute.TabIndex = 79
        Me.chkCustomerByRoute.Text = "Show Customerlist By Route"
        Me.chkCustomerByRoute.TextForNormal = "Show Customerlist By Route"
        Me.chkCustomerByRoute.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.Appearance = HisabSys.eLabelTyp.Label
        Me.Label20.Location = New System.Drawing.Point(6, 36)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(161, 23)
        Me.Label20.TabIndex = 77
        Me.Label20.Text = "Sundry List"
        '
        'ChkSundryList
        '
        Me.ChkSundryList.BackColor = System.Drawing.Color.Transparent
        Me.ChkSundryList.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSundryList.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkSundryList.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkSundryList.Location = New System.Drawing.Point(6, 62)
        Me.ChkSundryList.Name = "ChkSundryList"
        Me.ChkSundryList.Size = New System.Drawing.Size(277, 34)
        Me.ChkSundryList.TabIndex = 78
        Me.ChkSundryList.Text = "Both Debtors and Creditors"
        Me.ChkSundryList.TextForNormal = "Both Debtors and Creditors"
        Me.ChkSundryList.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(509, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 17)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Lpt Printer"
        '
        'btnLptRemove
        '
        Me.btnLptRemove.Location = New System.Drawing.Point(650, 8)
        Me.btnLptRemove.Name = "btnLptRemove"
        Me.btnLptRemove.Size = New System.Drawing.Size(33, 30)
        Me.btnLptRemove.TabIndex = 76
        Me.btnLptRemove.Text = "X"
        Me.btnLptRemove.UseVisualStyleBackColor = True
        '
        'cboPrinter
        '
        Me.cboPrinter.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPrinter.DataFillProperty.Sql = Nothing
        Me.cboPrinter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPrinter.EntryValidity.ShowErrorIcon = False
        Me.cboPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrinter.HintText = "Choose any printer..."
        Me.cboPrinter.IntegralHeight = False
        Me.cboPrinter.Location = New System.Drawing.Point(689, 9)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(355, 24)
        Me.cboPrinter.TabIndex = 3
        '
        'grpBackcolor1
        '
        Me.grpBackcolor1.BackColorOfGp = System.Drawing.Color.White
        Me.grpBackcolor1.Controls.Add(Me.lblNoColor)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColorC)
        Me.grpBackcolor1.Controls.Add(Me.PictureBox1)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColorB)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColorA)
        Me.grpBackcolor1.Controls.Add(Me.lblFillColor)
        Me.grpBackcolor1.Controls.Add(Me.btnFillColorDefault)
        Me.grpBackcolor1.Controls.Add(Me.btnFillColor)
        Me.grpBackcolor1.Controls.Add(Me.btnFillColorRemove)
        Me.grpBackcolor1.Controls.Add(Me.btnFillColorA)
        Me.grpBackcolor1.Controls.Add(Me.btnFillColorB)
        Me.grpBackcolor1.Controls.Add(Me.cboLenearType)
        Me.grpBackcolor1.Controls.Add(Me.btnFillColorC)
        Me.grpBackcolor1.Controls.Add(Me.cboFillType)
        Me.grpBackcolor1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBackcolor1.GrpOptions.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.grpBackcolor1.GrpOptions.Border.Color = System.Drawing.Color.RoyalBlue
        Me.grpBackcolor1.GrpOptions.CaptionAlign = HisabSys.eGrpBoxCaptionAlign.Left
        Me.grpBackcolor1.GrpOptions.CaptionColor = System.Drawing.Color.Yellow
        Me.grpBackcolor1.GrpOptions.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.GrpOptions.FillColor.FillColorA = System.Drawing.Color.RoyalBlue
        Me.grpBackcolor1.GrpOptions.FillColor.FillType = HisabSys.eFillType.Solid
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.ApplyMe = True
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorA = System.Drawing.Color.DarkKhaki
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorB = System.Drawing.Color.DarkKhaki
        cBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.DarkKhaki, System.Drawing.Color.DarkKhaki, System.Drawing.Color.Olive}
        cBlendItems1.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorBlend = cBlendItems1
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FillColorC = System.Drawing.Color.Olive
        Me.grpBackcolor1.GrpOptions.FillColorDisabled.FocalPoints = cFocalPoints1
        Me.grpBackcolor1.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.grpBackcolor1.Location = New System.Drawing.Point(800, 179)
        Me.grpBackcolor1.Name = "grpBackcolor1"
        Me.grpBackcolor1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.grpBackcolor1.Size = New System.Drawing.Size(244, 176)
        Me.grpBackcolor1.TabIndex = 74
        Me.grpBackcolor1.TabStop = False
        Me.grpBackcolor1.Text = "Back Colour"
        '
        'lblNoColor
        '
        Me.lblNoColor.BackColor = System.Drawing.Color.White
        Me.lblNoColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.lblNoColor.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblNoColor.Location = New System.Drawing.Point(31, 61)
        Me.lblNoColor.Name = "lblNoColor"
        Me.lblNoColor.Size = New System.Drawing.Size(75, 18)
        Me.lblNoColor.TabIndex = 1
        Me.lblNoColor.Text = "No Colour"
        Me.lblNoColor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNoColor.Visible = False
        '
        'lblFillColorC
        '
        Me.lblFillColorC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColorC.Location = New System.Drawing.Point(216, 92)
        Me.lblFillColorC.Name = "lblFillColorC"
        Me.lblFillColorC.Size = New System.Drawing.Size(23, 20)
        Me.lblFillColorC.TabIndex = 81
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(8, 28)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(128, 85)
        Me.PictureBox1.TabIndex = 141
        Me.PictureBox1.TabStop = False
        '
        'lblFillColorB
        '
        Me.lblFillColorB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColorB.Location = New System.Drawing.Point(216, 71)
        Me.lblFillColorB.Name = "lblFillColorB"
        Me.lblFillColorB.Size = New System.Drawing.Size(23, 20)
        Me.lblFillColorB.TabIndex = 80
        '
        'lblFillColorA
        '
        Me.lblFillColorA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColorA.Location = New System.Drawing.Point(216, 49)
        Me.lblFillColorA.Name = "lblFillColorA"
        Me.lblFillColorA.Size = New System.Drawing.Size(23, 20)
        Me.lblFillColorA.TabIndex = 79
        '
        'lblFillColor
        '
        Me.lblFillColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFillColor.Location = New System.Drawing.Point(216, 27)
        Me.lblFillColor.Name = "lblFillColor"
        Me.lblFillColor.Size = New System.Drawing.Size(23, 20)
        Me.lblFillColor.TabIndex = 78
        '
        'btnFillColorDefault
        '
        Me.btnFillColorDefault.BackColor = System.Drawing.Color.Transparent
        Me.btnFillColorDefault.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFillColorDefault.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillColorDefault.Border.ModeOn = True
        Me.btnFillColorDefault.Corners.All = CType(0, Short)
        Me.btnFillColorDefault.Corners.LowerLeft = CType(0, Short)
        Me.btnFillColorDefault.Corners.LowerRight = CType(0, Short)
        Me.btnFillColorDefault.Corners.UpperLeft = CType(0, Short)
        Me.btnFillColorDefault.Corners.UpperRight = CType(0, Short)
        Me.btnFillColorDefault.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Custom
        Me.btnFillColorDefault.FillColor.FillColor = System.Drawing.Color.LemonChiffon
        Me.btnFillColorDefault.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnFillColorDefault.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnFillColorDefault.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnFillColorDefault.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFillColorDefault.ForeColor = System.Drawing.Color.Black
        Me.btnFillColorDefault.ImageIndex = 0
        Me.btnFillColorDefault.IsClicked = False
        Me.btnFillColorDefault.Location = New System.Drawing.Point(139, 121)
        Me.btnFillColorDefault.Name = "btnFillColorDefault"
        Me.btnFillColorDefault.Size = New System.Drawing.Size(101, 23)
        Me.btnFillColorDefault.TabIndex = 82
        Me.btnFillColorDefault.Text = "Restore Colours"
        Me.btnFillColorDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFillColorDefault.UseVisualStyleBackColor = False
        '
        'btnFillColor
        '
        Me.btnFillColor.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFillColor.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillColor.Border.ModeOn = True
        Me.btnFillColor.Corners.All = CType(0, Short)
        Me.btnFillColor.Corners.LowerLeft = CType(0, Short)
        Me.btnFillColor.Corners.LowerRight = CType(0, Short)
        Me.btnFillColor.Corners.UpperLeft = CType(0, Short)
        Me.btnFillColor.Corners.UpperRight = CType(0, Short)
        Me.btnFillColor.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Custom
        Me.btnFillColor.FillColor.FillColor = System.Drawing.Color.Gold
        Me.btnFillColor.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnFillColor.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnFillColor.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnFillColor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFillColor.ForeColor = System.Drawing.Color.Black
        Me.btnFillColor.ImageIndex = 0
        Me.btnFillColor.IsClicked = False
        Me.btnFillColor.Location = New System.Drawing.Point(141, 28)
        Me.btnFillColor.Name = "btnFillColor"
        Me.btnFillColor.Size = New System.Drawing.Size(72, 21)
        Me.btnFillColor.TabIndex = 70
        Me.btnFillColor.Text = "Fill Colour"
        Me.btnFillColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFillColorRemove
        '
        Me.btnFillColorRemove.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFillColorRemove.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillColorRemove.Border.ModeOn = True
        Me.btnFillColorRemove.Corners.All = CType(0, Short)
        Me.btnFillColorRemove.Corners.LowerLeft = CType(0, Short)
        Me.btnFillColorRemove.Corners.LowerRight = CType(0, Short)
        Me.btnFillColorRemove.Corners.UpperLeft = CType(0, Short)
        Me.btnFillColorRemove.Corners.UpperRight = CType(0, Short)
        Me.btnFillColorRemove.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Custom
        Me.btnFillColorRemove.FillColor.FillColor = System.Drawing.Color.LemonChiffon
        Me.btnFillColorRemove.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnFillColorRemove.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnFillColorRemove.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnFillColorRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFillColorRemove.ForeColor = System.Drawing.Color.Black
        Me.btnFillColorRemove.ImageIndex = 0
        Me.btnFillColorRemove.IsClicked = False
        Me.btnFillColorRemove.Location = New System.Drawing.Point(139, 145)
        Me.btnFillColorRemove.Name = "btnFillColorRemove"
        Me.btnFillColorRemove.Size = New System.Drawing.Size(101, 23)
        Me.btnFillColorRemove.TabIndex = 71
        Me.btnFillColorRemove.Text = "Remove Colour"
        Me.btnFillColorRemove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFillColorA
        '
        Me.btnFillColorA.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFillColorA.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillColorA.Border.ModeOn = True
        Me.btnFillColorA.Corners.All = CType(0, Short)
        Me.btnFillColorA.Corners.LowerLeft = CType(0, Short)
        Me.btnFillColorA.Corners.LowerRight = CType(0, Short)
        Me.btnFillColorA.Corners.UpperLeft = CType(0, Short)
        Me.btnFillColorA.Corners.UpperRight = CType(0, Short)
        Me.btnFillColorA.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Custom
        Me.btnFillColorA.FillColor.FillColor = System.Drawing.Color.Yellow
        Me.btnFillColorA.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnFillColorA.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnFillColorA.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnFillColorA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFillColorA.ForeColor = System.Drawing.Color.Black
        Me.btnFillColorA.ImageIndex = 0
        Me.btnFillColorA.IsClicked = False
        Me.btnFillColorA.Location = New System.Drawing.Point(141, 50)
        Me.btnFillColorA.Name = "btnFillColorA"
        Me.btnFillColorA.Size = New System.Drawing.Size(72, 20)
        Me.btnFillColorA.TabIndex = 73
        Me.btnFillColorA.Text = "Fill ColourA"
        Me.btnFillColorA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFillColorB
        '
        Me.btnFillColorB.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFillColorB.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillColorB.Border.ModeOn = True
        Me.btnFillColorB.Corners.All = CType(0, Short)
        Me.btnFillColorB.Corners.LowerLeft = CType(0, Short)
        Me.btnFillColorB.Corners.LowerRight = CType(0, Short)
        Me.btnFillColorB.Corners.UpperLeft = CType(0, Short)
        Me.btnFillColorB.Corners.UpperRight = CType(0, Short)
        Me.btnFillColorB.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Custom
        Me.btnFillColorB.FillColor.FillColor = System.Drawing.Color.Yellow
        Me.btnFillColorB.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnFillColorB.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnFillColorB.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnFillColorB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFillColorB.ForeColor = System.Drawing.Color.Black
        Me.btnFillColorB.ImageIndex = 0
        Me.btnFillColorB.IsClicked = False
        Me.btnFillColorB.Location = New System.Drawing.Point(141, 71)
        Me.btnFillColorB.Name = "btnFillColorB"
        Me.btnFillColorB.Size = New System.Drawing.Size(72, 20)
        Me.btnFillColorB.TabIndex = 74
        Me.btnFillColorB.Text = "Fill ColourB"
        Me.btnFillColorB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboLenearType
        '
        Me.cboLenearType.DataFillProperty.Sql = Nothing
        Me.cboLenearType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboLenearType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLenearType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLenearType.Items.AddRange(New Object() {"Horizontal", "Vertical", "ForwardDiagonal", "BackwardDiagonal"})
        Me.cboLenearType.Location = New System.Drawing.Point(8, 145)
        Me.cboLenearType.Name = "cboLenearType"
        Me.cboLenearType.Size = New System.Drawing.Size(127, 22)
        Me.cboLenearType.TabIndex = 77
        '
        'btnFillColorC
        '
        Me.btnFillColorC.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFillColorC.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillColorC.Border.ModeOn = True
        Me.btnFillColorC.Corners.All = CType(0, Short)
        Me.btnFillColorC.Corners.LowerLeft = CType(0, Short)
        Me.btnFillColorC.Corners.LowerRight = CType(0, Short)
        Me.btnFillColorC.Corners.UpperLeft = CType(0, Short)
        Me.btnFillColorC.Corners.UpperRight = CType(0, Short)
        Me.btnFillColorC.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Custom
        Me.btnFillColorC.FillColor.FillColor = System.Drawing.Color.Yellow
        Me.btnFillColorC.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnFillColorC.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnFillColorC.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnFillColorC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFillColorC.ForeColor = System.Drawing.Color.Black
        Me.btnFillColorC.ImageIndex = 0
        Me.btnFillColorC.IsClicked = False
        Me.btnFillColorC.Location = New System.Drawing.Point(141, 92)
        Me.btnFillColorC.Name = "btnFillColorC"
        Me.btnFillColorC.Size = New System.Drawing.Size(72, 20)
        Me.btnFillColorC.TabIndex = 75
        Me.btnFillColorC.Text = "Fill ColourC"
        Me.btnFillColorC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboFillType
        '
        Me.cboFillType.DataFillProperty.Sql = Nothing
        Me.cboFillType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFillType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFillType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFillType.Items.AddRange(New Object() {"Solid", "GradientLinear", "GradientPath"})
        Me.cboFillType.Location = New System.Drawing.Point(8, 121)
        Me.cboFillType.Name = "cboFillType"
        Me.cboFillType.Size = New System.Drawing.Size(127, 22)
        Me.cboFillType.TabIndex = 76
        '
        'grpWallpaper1
        '
        Me.grpWallpaper1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpWallpaper1.BackColorOfGp = System.Drawing.Color.White
        Me.grpWallpaper1.Controls.Add(Me.lblWallPic1)
        Me.grpWallpaper1.Controls.Add(Me.lblNoWallPaper)
        Me.grpWallpaper1.Controls.Add(Me.PictureBox2)
        Me.grpWallpaper1.Controls.Add(Me.cboBackPicLayout)
        Me.grpWallpaper1.Controls.Add(Me.btnWallPaper)
        Me.grpWallpaper1.Controls.Add(Me.btnWallpaperRemove)
        Me.grpWallpaper1.Controls.Add(Me.Label12)
        Me.grpWallpaper1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpWallpaper1.GrpOptions.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.grpWallpaper1.GrpOptions.Border.Color = System.Drawing.Color.RoyalBlue
        Me.grpWallpaper1.GrpOptions.CaptionAlign = HisabSys.eGrpBoxCaptionAlign.Left
        Me.grpWallpaper1.GrpOptions.CaptionColor = System.Drawing.Color.Yellow
        Me.grpWallpaper1.GrpOptions.FillColor.FillColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.GrpOptions.FillColor.FillColorA = System.Drawing.Color.LightBlue
        Me.grpWallpaper1.GrpOptions.FillColor.FillType = HisabSys.eFillType.Solid
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.ApplyMe = True
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorA = System.Drawing.Color.DarkKhaki
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorB = System.Drawing.Color.DarkKhaki
        cBlendItems2.iColor = New System.Drawing.Color() {System.Drawing.Color.DarkKhaki, System.Drawing.Color.DarkKhaki, System.Drawing.Color.Olive}
        cBlendItems2.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorBlend = cBlendItems2
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FillColorC = System.Drawing.Color.Olive
        Me.grpWallpaper1.GrpOptions.FillColorDisabled.FocalPoints = cFocalPoints2
        Me.grpWallpaper1.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.grpWallpaper1.Location = New System.Drawing.Point(511, 179)
        Me.grpWallpaper1.Name = "grpWallpaper1"
        Me.grpWallpaper1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.grpWallpaper1.Size = New System.Drawing.Size(280, 176)
        Me.grpWallpaper1.TabIndex = 72
        Me.grpWallpaper1.TabStop = False
        Me.grpWallpaper1.Text = "Wallpaper"
        '
        'lblWallPic1
        '
        Me.lblWallPic1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWallPic1.Location = New System.Drawing.Point(146, 148)
        Me.lblWallPic1.Name = "lblWallPic1"
        Me.lblWallPic1.Size = New System.Drawing.Size(124, 21)
        Me.lblWallPic1.TabIndex = 85
        Me.lblWallPic1.Text = "lblWallPic1"
        '
        'lblNoWallPaper
        '
        Me.lblNoWallPaper.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoWallPaper.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblNoWallPaper.Location = New System.Drawing.Point(97, 61)
        Me.lblNoWallPaper.Name = "lblNoWallPaper"
        Me.lblNoWallPaper.Size = New System.Drawing.Size(86, 18)
        Me.lblNoWallPaper.TabIndex = 1
        Me.lblNoWallPaper.Text = "No Wallpaper"
        Me.lblNoWallPaper.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(77, 30)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(128, 80)
        Me.PictureBox2.TabIndex = 84
        Me.PictureBox2.TabStop = False
        '
        'cboBackPicLayout
        '
        Me.cboBackPicLayout.DataFillProperty.Sql = Nothing
        Me.cboBackPicLayout.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBackPicLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackPicLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBackPicLayout.Items.AddRange(New Object() {"Stretch", "Center", "Tile"})
        Me.cboBackPicLayout.Location = New System.Drawing.Point(144, 120)
        Me.cboBackPicLayout.Name = "cboBackPicLayout"
        Me.cboBackPicLayout.Size = New System.Drawing.Size(129, 22)
        Me.cboBackPicLayout.TabIndex = 77
        '
        'btnWallPaper
        '
        Me.btnWallPaper.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnWallPaper.Border.Color = System.Drawing.Color.DimGray
        Me.btnWallPaper.Border.ModeOn = True
        Me.btnWallPaper.Corners.All = CType(0, Short)
        Me.btnWallPaper.Corners.LowerLeft = CType(0, Short)
        Me.btnWallPaper.Corners.LowerRight = CType(0, Short)
        Me.btnWallPaper.Corners.UpperLeft = CType(0, Short)
        Me.btnWallPaper.Corners.UpperRight = CType(0, Short)
        Me.btnWallPaper.FillColor.FillColor = System.Drawing.Color.Yellow
        Me.btnWallPaper.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWallPaper.ForeColor = System.Drawing.Color.Black
        Me.btnWallPaper.ImageIndex = 0
        Me.btnWallPaper.IsClicked = False
        Me.btnWallPaper.Location = New System.Drawing.Point(8, 120)
        Me.btnWallPaper.Name = "btnWallPaper"
        Me.btnWallPaper.Size = New System.Drawing.Size(129, 23)
        Me.btnWallPaper.TabIndex = 70
        Me.btnWallPaper.Text = "Change Picture"
        Me.btnWallPaper.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnWallpaperRemove
        '
        Me.btnWallpaperRemove.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnWallpaperRemove.Border.Color = System.Drawing.Color.DimGray
        Me.btnWallpaperRemove.Border.ModeOn = True
        Me.btnWallpaperRemove.Corners.All = CType(0, Short)
        Me.btnWallpaperRemove.Corners.LowerLeft = CType(0, Short)
        Me.btnWallpaperRemove.Corners.LowerRight = CType(0, Short)
        Me.btnWallpaperRemove.Corners.UpperLeft = CType(0, Short)
        Me.btnWallpaperRemove.Corners.UpperRight = CType(0, Short)
        Me.btnWallpaperRemove.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Custom
        Me.btnWallpaperRemove.FillColor.FillColor = System.Drawing.Color.LemonChiffon
        Me.btnWallpaperRemove.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnWallpaperRemove.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnWallpaperRemove.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnWallpaperRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWallpaperRemove.ForeColor = System.Drawing.Color.Black
        Me.btnWallpaperRemove.ImageIndex = 0
        Me.btnWallpaperRemove.IsClicked = False
        Me.btnWallpaperRemove.Location = New System.Drawing.Point(8, 146)
        Me.btnWallpaperRemove.Name = "btnWallpaperRemove"
        Me.btnWallpaperRemove.Size = New System.Drawing.Size(129, 23)
        Me.btnWallpaperRemove.TabIndex = 71
        Me.btnWallpaperRemove.Text = "Remove Picture"
        Me.btnWallpaperRemove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(66, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(149, 93)
        Me.Label12.TabIndex = 75
        '
        'cboBusinessType
        '
        Me.cboBusinessType.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboBusinessType.DataFillProperty.Sql = Nothing
        Me.cboBusinessType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBusinessType.EntryValidity.ShowErrorIcon = False
        Me.cboBusinessType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBusinessType.IntegralHeight = False
        Me.cboBusinessType.IsChangedByDesigner = True
        Me.cboBusinessType.Location = New System.Drawing.Point(146, 9)
        Me.cboBusinessType.Name = "cboBusinessType"
        Me.cboBusinessType.Size = New System.Drawing.Size(355, 24)
        Me.cboBusinessType.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(4, 9)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(125, 20)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Business Type"
        '
        'tabPgTaxDiscount
        '
        Me.tabPgTaxDiscount.Controls.Add(Me.Panel4)
        Me.tabPgTaxDiscount.Controls.Add(Me.Panel3)
        Me.tabPgTaxDiscount.Controls.Add(Me.Panel2)
        Me.tabPgTaxDiscount.Location = New System.Drawing.Point(4, 39)
        Me.tabPgTaxDiscount.Name = "tabPgTaxDiscount"
        Me.tabPgTaxDiscount.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgTaxDiscount.Size = New System.Drawing.Size(1050, 362)
        Me.tabPgTaxDiscount.TabIndex = 2
        Me.tabPgTaxDiscount.Text = "Tax and Discounts"
        Me.tabPgTaxDiscount.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel4.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel4.Controls.Add(Me.TxtAutomaticDisc)
        Me.Panel4.Controls.Add(Me.LabelSp1)
        Me.Panel4.Controls.Add(Me.txttcs)
        Me.Panel4.Controls.Add(Me.lbltcs)
        Me.Panel4.Controls.Add(Me.ChkBoxSufferedTax)
        Me.Panel4.Controls.Add(Me.ChkBoxSupportCESS)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1048, 127)
        Me.Panel4.TabIndex = 8
        '
        'TxtAutomaticDisc
        '
        Me.TxtAutomaticDisc.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAutomaticDisc.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAutomaticDisc.DefaultValue = "0"
        Me.TxtAutomaticDisc.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtAutomaticDisc.EntryNumber.AllowNegative = False
        Me.TxtAutomaticDisc.EntryNumber.DecimalLength = 1
        Me.TxtAutomaticDisc.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Integers
        Me.TxtAutomaticDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAutomaticDisc.IsChangedByDesigner = True
        Me.TxtAutomaticDisc.Location = New System.Drawing.Point(973, 9)
        Me.TxtAutomaticDisc.Name = "TxtAutomaticDisc"
        Me.TxtAutomaticDisc.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtAutomaticDisc.Size = New System.Drawing.Size(65, 29)
        Me.TxtAutomaticDisc.StatusBarText.StatusBarText = Nothing
        Me.TxtAutomaticDisc.TabIndex = 105
        Me.TxtAutomaticDisc.Text = "0.0"
        Me.TxtAutomaticDisc.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.TxtAutomaticDisc.VfpLike = True
        '
        'LabelSp1
        '
        Me.LabelSp1.Appearance = HisabSys.eLabelTyp.Label
        Me.LabelSp1.Location = New System.Drawing.Point(572, 9)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(395, 23)
        Me.LabelSp1.TabIndex = 103
        Me.LabelSp1.Text = "Automatic Sales Discount % on Every Sales"
        '
        'txttcs
        '
        Me.txttcs.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txttcs.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txttcs.DefaultValue = "0"
        Me.txttcs.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txttcs.EntryNumber.AllowNegative = False
        Me.txttcs.EntryNumber.DecimalLength = 3
        Me.txttcs.EntryValidity.ShowErrorIcon = False
        Me.txttcs.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Integers
        Me.txttcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttcs.IsChangedByDesigner = True
        Me.txttcs.Location = New System.Drawing.Point(107, 93)
        Me.txttcs.Name = "txttcs"
        Me.txttcs.NextKey = HisabSys.eNextByTab.Auto
        Me.txttcs.Size = New System.Drawing.Size(65, 29)
        Me.txttcs.StatusBarText.StatusBarText = Nothing
        Me.txttcs.TabIndex = 102
        Me.txttcs.Text = "0.000"
        Me.txttcs.VfpLike = True
        '
        'lbltcs
        '
        Me.lbltcs.Appearance = HisabSys.eLabelTyp.Label
        Me.lbltcs.Location = New System.Drawing.Point(29, 96)
        Me.lbltcs.Name = "lbltcs"
        Me.lbltcs.Size = New System.Drawing.Size(69, 23)
        Me.lbltcs.TabIndex = 101
        Me.lbltcs.Text = "TCS %"
        '
        'ChkBoxSufferedTax
        '
        Me.ChkBoxSufferedTax.BackColor = System.Drawing.Color.Transparent
        Me.ChkBoxSufferedTax.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkBoxSufferedTax.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkBoxSufferedTax.Location = New System.Drawing.Point(31, 62)
        Me.ChkBoxSufferedTax.Name = "ChkBoxSufferedTax"
        Me.ChkBoxSufferedTax.Size = New System.Drawing.Size(247, 34)
        Me.ChkBoxSufferedTax.TabIndex = 13
        Me.ChkBoxSufferedTax.Text = "Support Suffered Tax"
        Me.ChkBoxSufferedTax.TextForNormal = "Support Suffered Tax"
        Me.ChkBoxSufferedTax.UseVisualStyleBackColor = False
        '
        'ChkBoxSupportCESS
        '
        Me.ChkBoxSupportCESS.BackColor = System.Drawing.Color.Transparent
        Me.ChkBoxSupportCESS.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkBoxSupportCESS.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkBoxSupportCESS.Location = New System.Drawing.Point(31, 31)
        Me.ChkBoxSupportCESS.Name = "ChkBoxSupportCESS"
        Me.ChkBoxSupportCESS.Size = New System.Drawing.Size(247, 34)
        Me.ChkBoxSupportCESS.TabIndex = 12
        Me.ChkBoxSupportCESS.Text = "Support CESS"
        Me.ChkBoxSupportCESS.TextForNormal = "Support CESS"
        Me.ChkBoxSupportCESS.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Appearance = HisabSys.eLabelTyp.Label
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Purchase / Sales"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Controls.Add(Me.ChkUseHiddenDiscount)
        Me.Panel3.Controls.Add(Me.ChkRoundOffSales)
        Me.Panel3.Controls.Add(Me.cboSaleReturnDisc)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.ChkBoxTaxSalesReturn)
        Me.Panel3.Controls.Add(Me.chkTdisAfterIdisS)
        Me.Panel3.Controls.Add(Me.chkTaxOnFreeS)
        Me.Panel3.Controls.Add(Me.chkTaxAfterDiscS)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(0, 242)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1048, 120)
        Me.Panel3.TabIndex = 7
        '
        'ChkUseHiddenDiscount
        '
        Me.ChkUseHiddenDiscount.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseHiddenDiscount.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkUseHiddenDiscount.Location = New System.Drawing.Point(828, 75)
        Me.ChkUseHiddenDiscount.Name = "ChkUseHiddenDiscount"
        Me.ChkUseHiddenDiscount.Size = New System.Drawing.Size(218, 34)
        Me.ChkUseHiddenDiscount.TabIndex = 11
        Me.ChkUseHiddenDiscount.Text = "Use Hidden Discount"
        Me.ChkUseHiddenDiscount.TextForNormal = "Use Hidden Discount"
        Me.ChkUseHiddenDiscount.UseVisualStyleBackColor = True
        '
        'ChkRoundOffSales
        '
        Me.ChkRoundOffSales.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkRoundOffSales.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkRoundOffSales.Location = New System.Drawing.Point(602, 75)
        Me.ChkRoundOffSales.Name = "ChkRoundOffSales"
        Me.ChkRoundOffSales.Size = New System.Drawing.Size(219, 34)
        Me.ChkRoundOffSales.TabIndex = 7
        Me.ChkRoundOffSales.Text = "Auto Round Off Sales"
        Me.ChkRoundOffSales.TextForNormal = "Auto Round Off Sales"
        Me.ChkRoundOffSales.UseVisualStyleBackColor = True
        '
        'cboSaleReturnDisc
        '
        Me.cboSaleReturnDisc.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSaleReturnDisc.DataFillProperty.Sql = Nothing
        Me.cboSaleReturnDisc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSaleReturnDisc.EntryValidity.ShowErrorIcon = False
        Me.cboSaleReturnDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSaleReturnDisc.IntegralHeight = False
        Me.cboSaleReturnDisc.IsChangedByDesigner = True
        Me.cboSaleReturnDisc.Items.AddRange(New Object() {"Trade", "MRP"})
        Me.cboSaleReturnDisc.Location = New System.Drawing.Point(962, 35)
        Me.cboSaleReturnDisc.Name = "cboSaleReturnDisc"
        Me.cboSaleReturnDisc.Size = New System.Drawing.Size(79, 30)
        Me.cboSaleReturnDisc.TabIndex = 10
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(623, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(341, 24)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = "Discount Calculate at Sales Return on"
        '
        'ChkBoxTaxSalesReturn
        '
        Me.ChkBoxTaxSalesReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkBoxTaxSalesReturn.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkBoxTaxSalesReturn.Location = New System.Drawing.Point(283, 75)
        Me.ChkBoxTaxSalesReturn.Name = "ChkBoxTaxSalesReturn"
        Me.ChkBoxTaxSalesReturn.Size = New System.Drawing.Size(326, 34)
        Me.ChkBoxTaxSalesReturn.TabIndex = 6
        Me.ChkBoxTaxSalesReturn.Text = "Calculate SaleTax at Sales Return"
        Me.ChkBoxTaxSalesReturn.TextForNormal = "Calculate SaleTax at Sales Return"
        Me.ChkBoxTaxSalesReturn.UseVisualStyleBackColor = True
        '
        'chkTdisAfterIdisS
        '
        Me.chkTdisAfterIdisS.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkTdisAfterIdisS.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkTdisAfterIdisS.Location = New System.Drawing.Point(283, 35)
        Me.chkTdisAfterIdisS.Name = "chkTdisAfterIdisS"
        Me.chkTdisAfterIdisS.Size = New System.Drawing.Size(326, 34)
        Me.chkTdisAfterIdisS.TabIndex = 5
        Me.chkTdisAfterIdisS.Text = "Trade discount after item discount"
        Me.chkTdisAfterIdisS.TextForNormal = "Trade discount after item discount"
        Me.chkTdisAfterIdisS.UseVisualStyleBackColor = True
        '
        'chkTaxOnFreeS
        '
        Me.chkTaxOnFreeS.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkTaxOnFreeS.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkTaxOnFreeS.Location = New System.Drawing.Point(34, 75)
        Me.chkTaxOnFreeS.Name = "chkTaxOnFreeS"
        Me.chkTaxOnFreeS.Size = New System.Drawing.Size(256, 34)
        Me.chkTaxOnFreeS.TabIndex = 7
        Me.chkTaxOnFreeS.Text = "Tax on free item (Sales)"
        Me.chkTaxOnFreeS.TextForNormal = "Tax on free item (Sales)"
        Me.chkTaxOnFreeS.UseVisualStyleBackColor = True
        '
        'chkTaxAfterDiscS
        '
        Me.chkTaxAfterDiscS.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkTaxAfterDiscS.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkTaxAfterDiscS.Location = New System.Drawing.Point(34, 35)
        Me.chkTaxAfterDiscS.Name = "chkTaxAfterDiscS"
        Me.chkTaxAfterDiscS.Size = New System.Drawing.Size(256, 34)
        Me.chkTaxAfterDiscS.TabIndex = 8
        Me.chkTaxAfterDiscS.Text = "Tax after discount (Sales)"
        Me.chkTaxAfterDiscS.TextForNormal = "Tax after discount (Sales)"
        Me.chkTaxAfterDiscS.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Appearance = HisabSys.eLabelTyp.Label
        Me.Label3.Location = New System.Drawing.Point(2, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(263, 23)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Sales"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Controls.Add(Me.ChkRoundOffPurchase)
        Me.Panel2.Controls.Add(Me.chkTdisAfterIdisP)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.chkTaxAfterDiscP)
        Me.Panel2.Controls.Add(Me.chkTaxOnFreeP)
        Me.Panel2.Location = New System.Drawing.Point(0, 126)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1048, 115)
        Me.Panel2.TabIndex = 6
        '
        'ChkRoundOffPurchase
        '
        Me.ChkRoundOffPurchase.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkRoundOffPurchase.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkRoundOffPurchase.Location = New System.Drawing.Point(308, 70)
        Me.ChkRoundOffPurchase.Name = "ChkRoundOffPurchase"
        Me.ChkRoundOffPurchase.Size = New System.Drawing.Size(253, 34)
        Me.ChkRoundOffPurchase.TabIndex = 6
        Me.ChkRoundOffPurchase.Text = "Auto Round Off Purchase"
        Me.ChkRoundOffPurchase.TextForNormal = "Auto Round Off Purchase"
        Me.ChkRoundOffPurchase.UseVisualStyleBackColor = True
        '
        'chkTdisAfterIdisP
        '
        Me.chkTdisAfterIdisP.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkTdisAfterIdisP.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkTdisAfterIdisP.Location = New System.Drawing.Point(308, 30)
        Me.chkTdisAfterIdisP.Name = "chkTdisAfterIdisP"
        Me.chkTdisAfterIdisP.Size = New System.Drawing.Size(326, 34)
        Me.chkTdisAfterIdisP.TabIndex = 5
        Me.chkTdisAfterIdisP.Text = "Trade discount after item discount"
        Me.chkTdisAfterIdisP.TextForNormal = "Trade discount after item discount"
        Me.chkTdisAfterIdisP.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Appearance = HisabSys.eLabelTyp.Label
        Me.Label2.Location = New System.Drawing.Point(2, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(263, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Purchase"
        '
        'chkTaxAfterDiscP
        '
        Me.chkTaxAfterDiscP.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkTaxAfterDiscP.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkTaxAfterDiscP.Location = New System.Drawing.Point(28, 31)
        Me.chkTaxAfterDiscP.Name = "chkTaxAfterDiscP"
        Me.chkTaxAfterDiscP.Size = New System.Drawing.Size(253, 34)
        Me.chkTaxAfterDiscP.TabIndex = 5
        Me.chkTaxAfterDiscP.Text = "Tax after discount"
        Me.chkTaxAfterDiscP.TextForNormal = "Tax after discount"
        Me.chkTaxAfterDiscP.UseVisualStyleBackColor = True
        '
        'chkTaxOnFreeP
        '
        Me.chkTaxOnFreeP.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkTaxOnFreeP.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkTaxOnFreeP.Location = New System.Drawing.Point(28, 68)
        Me.chkTaxOnFreeP.Name = "chkTaxOnFreeP"
        Me.chkTaxOnFreeP.Size = New System.Drawing.Size(253, 34)
        Me.chkTaxOnFreeP.TabIndex = 4
        Me.chkTaxOnFreeP.Text = "Tax on free item"
        Me.chkTaxOnFreeP.TextForNormal = "Tax on free item"
        Me.chkTaxOnFreeP.UseVisualStyleBackColor = True
        '
        'TabPrintFormat
        '
        Me.TabPrintFormat.Controls.Add(Me.ChkPrintIRN)
        Me.TabPrintFormat.Controls.Add(Me.chkCostCentre)
        Me.TabPrintFormat.Controls.Add(Me.txtMailServer)
        Me.TabPrintFormat.Controls.Add(Me.LabelSp2)
        Me.TabPrintFormat.Controls.Add(Me.TxtRemarks)
        Me.TabPrintFormat.Controls.Add(Me.Label29)
        Me.TabPrintFormat.Controls.Add(Me.Button1)
        Me.TabPrintFormat.Controls.Add(Me.cboPurchaseBill)
        Me.TabPrintFormat.Controls.Add(Me.Label27)
        Me.TabPrintFormat.Controls.Add(Me.cboDrNote)
        Me.TabPrintFormat.Controls.Add(Me.Label25)
        Me.TabPrintFormat.Controls.Add(Me.cboCrNote)
        Me.TabPrintFormat.Controls.Add(Me.Label24)
        Me.TabPrintFormat.Controls.Add(Me.cboApprovalSlip)
        Me.TabPrintFormat.Controls.Add(Me.Label19)
        Me.TabPrintFormat.Controls.Add(Me.cboSaleBill)
        Me.TabPrintFormat.Controls.Add(Me.Label18)
        Me.TabPrintFormat.Controls.Add(Me.cboPrinterType)
        Me.TabPrintFormat.Controls.Add(Me.Label11)
        Me.TabPrintFormat.Location = New System.Drawing.Point(4, 39)
        Me.TabPrintFormat.Name = "TabPrintFormat"
        Me.TabPrintFormat.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPrintFormat.Size = New System.Drawing.Size(1050, 362)
        Me.TabPrintFormat.TabIndex = 3
        Me.TabPrintFormat.Text = "Print Format"
        Me.TabPrintFormat.UseVisualStyleBackColor = True
        '
        'ChkPrintIRN
        '
        Me.ChkPrintIRN.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintIRN.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintIRN.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintIRN.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkPrintIRN.Location = New System.Drawing.Point(408, 102)
        Me.ChkPrintIRN.Name = "ChkPrintIRN"
        Me.ChkPrintIRN.Size = New System.Drawing.Size(176, 34)
        Me.ChkPrintIRN.TabIndex = 110
        Me.ChkPrintIRN.Text = "Print IRN QR"
        Me.ChkPrintIRN.TextForNormal = "Print IRN QR"
        Me.ChkPrintIRN.UseVisualStyleBackColor = False
        '
        'chkCostCentre
        '
        Me.chkCostCentre.BackColor = System.Drawing.Color.Transparent
        Me.chkCostCentre.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCostCentre.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkCostCentre.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkCostCentre.Location = New System.Drawing.Point(10, 313)
        Me.chkCostCentre.Name = "chkCostCentre"
        Me.chkCostCentre.Size = New System.Drawing.Size(176, 34)
        Me.chkCostCentre.TabIndex = 109
        Me.chkCostCentre.Text = "Cost Centre"
        Me.chkCostCentre.TextForNormal = "Cost Centre"
        Me.chkCostCentre.UseVisualStyleBackColor = False
        '
        'txtMailServer
        '
        Me.txtMailServer.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMailServer.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtMailServer.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtMailServer.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtMailServer.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtMailServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMailServer.Location = New System.Drawing.Point(201, 268)
        Me.txtMailServer.Name = "txtMailServer"
        Me.txtMailServer.Size = New System.Drawing.Size(383, 29)
        Me.txtMailServer.StatusBarText.StatusBarText = Nothing
        Me.txtMailServer.TabIndex = 108
        '
        'LabelSp2
        '
        Me.LabelSp2.AutoSize = True
        Me.LabelSp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp2.Location = New System.Drawing.Point(7, 275)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(93, 18)
        Me.LabelSp2.TabIndex = 107
        Me.LabelSp2.Text = "Mail Server"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtRemarks.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtRemarks.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtRemarks.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtRemarks.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(201, 219)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(593, 29)
        Me.TxtRemarks.StatusBarText.StatusBarText = Nothing
        Me.TxtRemarks.TabIndex = 105
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(7, 226)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(150, 18)
        Me.Label29.TabIndex = 106
        Me.Label29.Text = "Common Remarks"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(407, 42)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(106, 23)
        Me.Button1.TabIndex = 104
        Me.Button1.Text = "IsEmptyList"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'cboPurchaseBill
        '
        Me.cboPurchaseBill.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPurchaseBill.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboPurchaseBill.DataFillProperty.Sql = Nothing
        Me.cboPurchaseBill.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPurchaseBill.EntryValidity.ShowErrorIcon = False
        Me.cboPurchaseBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPurchaseBill.IntegralHeight = False
        Me.cboPurchaseBill.IsChangedByDesigner = True
        Me.cboPurchaseBill.Items.AddRange(New Object() {"PurchaseBill1", "PurchaseBill2", "PurchaseBill3", "PurchaseBill4", "PurchaseBill5"})
        Me.cboPurchaseBill.Location = New System.Drawing.Point(201, 162)
        Me.cboPurchaseBill.Name = "cboPurchaseBill"
        Me.cboPurchaseBill.Size = New System.Drawing.Size(196, 24)
        Me.cboPurchaseBill.TabIndex = 101
        Me.cboPurchaseBill.Text = "Choose any item..."
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(6, 162)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(180, 23)
        Me.Label27.TabIndex = 100
        Me.Label27.Text = "Purchase Bill"
        '
        'cboDrNote
        '
        Me.cboDrNote.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboDrNote.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboDrNote.DataFillProperty.Sql = Nothing
        Me.cboDrNote.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDrNote.EntryValidity.ShowErrorIcon = False
        Me.cboDrNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDrNote.IntegralHeight = False
        Me.cboDrNote.IsChangedByDesigner = True
        Me.cboDrNote.Items.AddRange(New Object() {"DrNote1", "DrNote2", "DrNote3", "DrNote4", "DrNote5"})
        Me.cboDrNote.Location = New System.Drawing.Point(201, 132)
        Me.cboDrNote.Name = "cboDrNote"
        Me.cboDrNote.Size = New System.Drawing.Size(196, 24)
        Me.cboDrNote.TabIndex = 99
        Me.cboDrNote.Text = "Choose any item..."
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(6, 132)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(180, 23)
        Me.Label25.TabIndex = 98
        Me.Label25.Text = "Debit Note"
        '
        'cboCrNote
        '
        Me.cboCrNote.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboCrNote.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboCrNote.DataFillProperty.Sql = Nothing
        Me.cboCrNote.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrNote.EntryValidity.ShowErrorIcon = False
        Me.cboCrNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrNote.IntegralHeight = False
        Me.cboCrNote.IsChangedByDesigner = True
        Me.cboCrNote.Items.AddRange(New Object() {"CrNote1", "CrNote2", "CrNote3", "CrNote4", "CrNote5"})
        Me.cboCrNote.Location = New System.Drawing.Point(201, 102)
        Me.cboCrNote.Name = "cboCrNote"
        Me.cboCrNote.Size = New System.Drawing.Size(196, 24)
        Me.cboCrNote.TabIndex = 97
        Me.cboCrNote.Text = "Choose any item..."
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 102)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(180, 23)
        Me.Label24.TabIndex = 96
        Me.Label24.Text = "Credit Note"
        '
        'cboApprovalSlip
        '
        Me.cboApprovalSlip.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboApprovalSlip.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboApprovalSlip.DataFillProperty.Sql = Nothing
        Me.cboApprovalSlip.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboApprovalSlip.EntryValidity.ShowErrorIcon = False
        Me.cboApprovalSlip.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboApprovalSlip.IntegralHeight = False
        Me.cboApprovalSlip.IsChangedByDesigner = True
        Me.cboApprovalSlip.Items.AddRange(New Object() {"ApprovalSlip1", "ApprovalSlip2", "ApprovalSlip3", "ApprovalSlip4", "ApprovalSlip5"})
        Me.cboApprovalSlip.Location = New System.Drawing.Point(201, 72)
        Me.cboApprovalSlip.Name = "cboApprovalSlip"
        Me.cboApprovalSlip.Size = New System.Drawing.Size(196, 24)
        Me.cboApprovalSlip.TabIndex = 95
        Me.cboApprovalSlip.Text = "Choose any item..."
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(6, 72)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(180, 23)
        Me.Label19.TabIndex = 94
        Me.Label19.Text = "ApprovalSlip"
        '
        'cboSaleBill
        '
        Me.cboSaleBill.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSaleBill.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboSaleBill.DataFillProperty.Sql = Nothing
        Me.cboSaleBill.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSaleBill.EntryValidity.ShowErrorIcon = False
        Me.cboSaleBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSaleBill.IntegralHeight = False
        Me.cboSaleBill.IsChangedByDesigner = True
        Me.cboSaleBill.Items.AddRange(New Object() {"SaleBill1", "SaleBill2", "SaleBill3", "SaleBill4", "SaleBill5", "SaleBill6", "SaleBill7", "SaleBill8", "SaleBill9", "SaleBill10", "SaleBill11", "SaleBill12", "SaleBill13", "SaleBill14", "SaleBill15", "SaleBill16", "SaleBill17", "SaleBill18", "SaleBill19", "SaleBill20", "SaleBill21", "SaleBill22", "SaleBill23"})
        Me.cboSaleBill.Location = New System.Drawing.Point(201, 42)
        Me.cboSaleBill.Name = "cboSaleBill"
        Me.cboSaleBill.Size = New System.Drawing.Size(196, 24)
        Me.cboSaleBill.TabIndex = 93
        Me.cboSaleBill.Text = "Choose any item..."
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 42)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(180, 23)
        Me.Label18.TabIndex = 92
        Me.Label18.Text = "Sale Bill"
        '
        'cboPrinterType
        '
        Me.cboPrinterType.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPrinterType.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboPrinterType.DataFillProperty.Sql = Nothing
        Me.cboPrinterType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPrinterType.EntryValidity.ShowErrorIcon = False
        Me.cboPrinterType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrinterType.IntegralHeight = False
        Me.cboPrinterType.IsChangedByDesigner = True
        Me.cboPrinterType.Items.AddRange(New Object() {"DMP80", "DMP136", "Inkjet", "Laser", "Roll"})
        Me.cboPrinterType.Location = New System.Drawing.Point(201, 12)
        Me.cboPrinterType.Name = "cboPrinterType"
        Me.cboPrinterType.Size = New System.Drawing.Size(196, 24)
        Me.cboPrinterType.TabIndex = 91
        Me.cboPrinterType.Text = "Choose any item..."
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(180, 23)
        Me.Label11.TabIndex = 90
        Me.Label11.Text = "Printer Type"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Location = New System.Drawing.Point(722, 414)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(279, 37)
        Me.Panel1.TabIndex = 13
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.Corners.All = CType(3, Short)
        Me.btnDelete.Corners.LowerLeft = CType(3, Short)
        Me.btnDelete.Corners.LowerRight = CType(3, Short)
        Me.btnDelete.Corners.UpperLeft = CType(3, Short)
        Me.btnDelete.Corners.UpperRight = CType(3, Short)
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(94, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Cancel"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.Corners.All = CType(3, Short)
        Me.btnExit.Corners.LowerLeft = CType(3, Short)
        Me.btnExit.Corners.LowerRight = CType(3, Short)
        Me.btnExit.Corners.UpperLeft = CType(3, Short)
        Me.btnExit.Corners.UpperRight = CType(3, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(187, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.Corners.All = CType(3, Short)
        Me.btnEdit.Corners.LowerLeft = CType(3, Short)
        Me.btnEdit.Corners.LowerRight = CType(3, Short)
        Me.btnEdit.Corners.UpperLeft = CType(3, Short)
        Me.btnEdit.Corners.UpperRight = CType(3, Short)
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(3, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'frmGeneralOptions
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
        Me.ClientSize = New System.Drawing.Size(1059, 467)
        Me.Controls.Add(Me.tabGeneralOptions)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.EscCloseSupport = True
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGeneralOptions"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.tabGeneralOptions, 0)
        Me.tabGeneralOptions.ResumeLayout(False)
        Me.tabPgApperance.ResumeLayout(False)
        Me.tabPgApperance.PerformLayout()
        Me.grpBackcolor1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWallpaper1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPgTaxDiscount.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPrintFormat.ResumeLayout(False)
        Me.TabPrintFormat.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
