Namespace HisabGST
Partial Class frmSalesMedicineRetail
    Inherits HisabSys.oFormBase

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSalesMedicineRetail))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.txtDrAmt = New HisabSys.Controls.TxtBoxNum()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.btnOpenDetails = New HisabSys.Controls.xButton()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.txtRoundOffAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddDescription = New HisabSys.Controls.TxtBox()
        Me.txtLessDescription = New HisabSys.Controls.TxtBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtGrossSales = New HisabSys.Controls.TxtBoxNum()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAddress = New HisabSys.Controls.TxtBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtName = New HisabSys.Controls.TxtBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtVAT = New HisabSys.Controls.TxtBoxNum()
        Me.cboDoctor = New HisabSys.Controls.CboBox()
        Me.lblRoute = New System.Windows.Forms.Label()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.btnCustomer = New HisabSys.Controls.CButton()
        Me.btnCashbook = New HisabSys.Controls.CButton()
        Me.btnLedger = New HisabSys.Controls.CButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCess = New HisabSys.Controls.TxtBoxNum()
        Me.cboCostCentre = New HisabSys.Controls.CboBox()
        Me.lblCostCentre = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.dtJournalDt
        Me.oAEM1.FocusForEdit = Me.dtJournalDt
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtJournalDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtJournalDt.EntryValidity.Required = True
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(315, 5)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.Required = True
        Me.dtJournalDt.Size = New System.Drawing.Size(98, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 1
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.TextSelectFull = True
        Me.dtJournalDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtJournalDt.Value = "null"
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtVouNum.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtVouNum.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(130, 4)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(122, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 0
        Me.txtVouNum.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(106, 474)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Narration"
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(757, 4)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.NextKey = HisabSys.eNextByTab.Auto
        Me.txtNarration.Size = New System.Drawing.Size(306, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 3
        Me.txtNarration.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDrAmt.IsChangedByDesigner = True
        Me.txtDrAmt.Location = New System.Drawing.Point(932, 340)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtDrAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 7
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
        Me.cboCrAc.Location = New System.Drawing.Point(130, 38)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.Size = New System.Drawing.Size(285, 30)
        Me.cboCrAc.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 24)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Bill Number"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(257, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 24)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Date"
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
        Me.Panel1.Location = New System.Drawing.Point(528, 537)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 15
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
        Me.btnPrint.TabIndex = 2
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
        Me.btnFind.TabIndex = 3
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.ForeColor = System.Drawing.Color.DarkRed
        Me.lblVendor.Location = New System.Drawing.Point(8, 41)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(73, 24)
        Me.lblVendor.TabIndex = 19
        Me.lblVendor.Text = "Patient"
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
        Me.btnOpenDetails.ForeColor = System.Drawing.Color.White
        Me.btnOpenDetails.Location = New System.Drawing.Point(369, 539)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(111, 35)
        Me.btnOpenDetails.TabIndex = 16
        Me.btnOpenDetails.Text = "&Open Details"
        Me.btnOpenDetails.TextShadow = System.Drawing.Color.Blue
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(9, 541)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 17
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(801, 345)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(127, 24)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Sales Amount"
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
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColHeades.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Maroon
        Me.DataGridView1.ColHeades.FillColor.FillColorA = System.Drawing.Color.DarkGreen
        Me.DataGridView1.ColHeades.FillColor.FillColorB = System.Drawing.Color.Yellow
        Me.DataGridView1.ColHeades.FillColor.FillColorC = System.Drawing.Color.Firebrick
        Me.DataGridView1.ColHeades.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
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
        Me.DataGridView1.Location = New System.Drawing.Point(9, 78)
        Me.DataGridView1.Name = "DataGridView1"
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
        DGVPrinter1.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter1.PrintColumnHeaders = Nothing
        DGVPrinter1.PrinterName = Nothing
        DGVPrinter1.PrintFooter = True
        DGVPrinter1.PrintHeader = True
        DGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter1.PrintPreviewZoom = 1.0R
        DGVPrinter1.PrintRowHeaders = New Boolean?(False)
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = "	"
        DGVPrinter1.RowHeaderCellStyle = Nothing
        DGVPrinter1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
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
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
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
        Me.DataGridView1.Size = New System.Drawing.Size(1057, 256)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 32
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'txtRoundOffAmt
        '
        Me.txtRoundOffAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRoundOffAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtRoundOffAmt.Calculator.SupportOn = True
        Me.txtRoundOffAmt.EntryNumber.DecimalLength = 2
        Me.txtRoundOffAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtRoundOffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtRoundOffAmt.Location = New System.Drawing.Point(932, 469)
        Me.txtRoundOffAmt.Name = "txtRoundOffAmt"
        Me.txtRoundOffAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtRoundOffAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtRoundOffAmt.StatusBarText.StatusBarText = Nothing
        Me.txtRoundOffAmt.TabIndex = 13
        Me.txtRoundOffAmt.Text = "0.00"
        Me.txtRoundOffAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtRoundOffAmt.VfpLike = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(765, 474)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 24)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Rounded Off"
        '
        'txtLessAmt
        '
        Me.txtLessAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtLessAmt.Calculator.SupportOn = True
        Me.txtLessAmt.EntryNumber.DecimalLength = 2
        Me.txtLessAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtLessAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessAmt.Location = New System.Drawing.Point(932, 437)
        Me.txtLessAmt.Name = "txtLessAmt"
        Me.txtLessAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtLessAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtLessAmt.StatusBarText.StatusBarText = Nothing
        Me.txtLessAmt.TabIndex = 12
        Me.txtLessAmt.Text = "0.00"
        Me.txtLessAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtLessAmt.VfpLike = True
        '
        'txtAddAmt
        '
        Me.txtAddAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtAddAmt.Calculator.SupportOn = True
        Me.txtAddAmt.EntryNumber.DecimalLength = 2
        Me.txtAddAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtAddAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddAmt.Location = New System.Drawing.Point(932, 404)
        Me.txtAddAmt.Name = "txtAddAmt"
        Me.txtAddAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtAddAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtAddAmt.StatusBarText.StatusBarText = Nothing
        Me.txtAddAmt.TabIndex = 10
        Me.txtAddAmt.Text = "0.00"
        Me.txtAddAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtAddAmt.VfpLike = True
        '
        'txtAddDescription
        '
        Me.txtAddDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddDescription.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtAddDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtAddDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtAddDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddDescription.Location = New System.Drawing.Point(194, 408)
        Me.txtAddDescription.Name = "txtAddDescription"
        Me.txtAddDescription.Size = New System.Drawing.Size(726, 29)
        Me.txtAddDescription.StatusBarText.StatusBarText = Nothing
        Me.txtAddDescription.TabIndex = 9
        '
        'txtLessDescription
        '
        Me.txtLessDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessDescription.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtLessDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtLessDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtLessDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessDescription.Location = New System.Drawing.Point(194, 440)
        Me.txtLessDescription.Name = "txtLessDescription"
        Me.txtLessDescription.Size = New System.Drawing.Size(726, 29)
        Me.txtLessDescription.StatusBarText.StatusBarText = Nothing
        Me.txtLessDescription.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(106, 445)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 24)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Less"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(106, 412)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 24)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Add"
        '
        'txtGrossSales
        '
        Me.txtGrossSales.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossSales.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtGrossSales.EntryNumber.DecimalLength = 2
        Me.txtGrossSales.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtGrossSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossSales.IsChangedByDesigner = True
        Me.txtGrossSales.Location = New System.Drawing.Point(931, 502)
        Me.txtGrossSales.Name = "txtGrossSales"
        Me.txtGrossSales.NextKey = HisabSys.eNextByTab.Auto
        Me.txtGrossSales.Size = New System.Drawing.Size(135, 29)
        Me.txtGrossSales.StatusBarText.StatusBarText = Nothing
        Me.txtGrossSales.TabIndex = 14
        Me.txtGrossSales.Text = "0.00"
        Me.txtGrossSales.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtGrossSales.VfpLike = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(765, 504)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(161, 24)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Net Sales Amount"
        '
        'txtAddress
        '
        Me.txtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddress.Location = New System.Drawing.Point(848, 39)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(215, 29)
        Me.txtAddress.StatusBarText.StatusBarText = Nothing
        Me.txtAddress.TabIndex = 6
        Me.txtAddress.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(753, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 24)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Address"
        '
        'txtName
        '
        Me.txtName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtName.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtName.Location = New System.Drawing.Point(496, 39)
        Me.txtName.Name = "txtName"
        Me.txtName.NextKey = HisabSys.eNextByTab.Auto
        Me.txtName.Size = New System.Drawing.Size(239, 29)
        Me.txtName.StatusBarText.StatusBarText = Nothing
        Me.txtName.TabIndex = 5
        Me.txtName.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(428, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 24)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Name"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(878, 376)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 24)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "TAX"
        '
        'txtVAT
        '
        Me.txtVAT.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVAT.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtVAT.EntryNumber.DecimalLength = 2
        Me.txtVAT.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtVAT.IsChangedByDesigner = True
        Me.txtVAT.Location = New System.Drawing.Point(932, 373)
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.NextKey = HisabSys.eNextByTab.Auto
        Me.txtVAT.Size = New System.Drawing.Size(135, 29)
        Me.txtVAT.StatusBarText.StatusBarText = Nothing
        Me.txtVAT.TabIndex = 8
        Me.txtVAT.Text = "0.00"
        Me.txtVAT.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtVAT.VfpLike = True
        '
        'cboDoctor
        '
        Me.cboDoctor.DataFillProperty.Sql = Nothing
        Me.cboDoctor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDoctor.EntryValidity.Required = True
        Me.cboDoctor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDoctor.IntegralHeight = False
        Me.cboDoctor.IsChangedByDesigner = True
        Me.cboDoctor.Location = New System.Drawing.Point(496, 5)
        Me.cboDoctor.Name = "cboDoctor"
        Me.cboDoctor.Size = New System.Drawing.Size(239, 30)
        Me.cboDoctor.TabIndex = 2
        '
        'lblRoute
        '
        Me.lblRoute.AutoSize = True
        Me.lblRoute.BackColor = System.Drawing.Color.Transparent
        Me.lblRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoute.ForeColor = System.Drawing.Color.DarkRed
        Me.lblRoute.Location = New System.Drawing.Point(428, 4)
        Me.lblRoute.Name = "lblRoute"
        Me.lblRoute.Size = New System.Drawing.Size(37, 24)
        Me.lblRoute.TabIndex = 21
        Me.lblRoute.Text = "Dr."
        '
        'Panel3
        '
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Controls.Add(Me.btnCustomer)
        Me.Panel3.Controls.Add(Me.btnCashbook)
        Me.Panel3.Controls.Add(Me.btnLedger)
        Me.Panel3.Location = New System.Drawing.Point(9, 388)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(93, 110)
        Me.Panel3.TabIndex = 31
        '
        'btnCustomer
        '
        Me.btnCustomer.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnCustomer.Location = New System.Drawing.Point(3, 74)
        Me.btnCustomer.Name = "btnCustomer"
        Me.btnCustomer.Size = New System.Drawing.Size(87, 33)
        Me.btnCustomer.TabIndex = 6
        Me.btnCustomer.Text = "C&ustomer"
        Me.btnCustomer.UseVisualStyleBackColor = True
        '
        'btnCashbook
        '
        Me.btnCashbook.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnLedger.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnLedger.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnLedger.ForeColor = System.Drawing.Color.Black
        Me.btnLedger.ImageIndex = 0
        Me.btnLedger.IsClicked = False
        Me.btnLedger.Location = New System.Drawing.Point(3, 3)
        Me.btnLedger.Name = "btnLedger"
        Me.btnLedger.Size = New System.Drawing.Size(87, 33)
        Me.btnLedger.TabIndex = 6
        Me.btnLedger.Text = "Led&ger"
        Me.btnLedger.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(654, 379)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 24)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Cess"
        '
        'txtCess
        '
        Me.txtCess.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCess.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtCess.EntryNumber.DecimalLength = 2
        Me.txtCess.EntryValidity.ShowErrorIcon = False
        Me.txtCess.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCess.Location = New System.Drawing.Point(709, 376)
        Me.txtCess.Name = "txtCess"
        Me.txtCess.NextKey = HisabSys.eNextByTab.Auto
        Me.txtCess.Size = New System.Drawing.Size(88, 29)
        Me.txtCess.StatusBarText.StatusBarText = Nothing
        Me.txtCess.TabIndex = 107
        Me.txtCess.Text = "0.00"
        Me.txtCess.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtCess.VfpLike = True
        '
        'cboCostCentre
        '
        Me.cboCostCentre.DataFillProperty.Sql = Nothing
        Me.cboCostCentre.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCostCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCostCentre.IntegralHeight = False
        Me.cboCostCentre.Location = New System.Drawing.Point(120, 345)
        Me.cboCostCentre.Name = "cboCostCentre"
        Me.cboCostCentre.Size = New System.Drawing.Size(171, 30)
        Me.cboCostCentre.TabIndex = 114
        '
        'lblCostCentre
        '
        Me.lblCostCentre.AutoSize = True
        Me.lblCostCentre.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCostCentre.ForeColor = System.Drawing.Color.DarkRed
        Me.lblCostCentre.Location = New System.Drawing.Point(8, 349)
        Me.lblCostCentre.Name = "lblCostCentre"
        Me.lblCostCentre.Size = New System.Drawing.Size(105, 20)
        Me.lblCostCentre.TabIndex = 117
        Me.lblCostCentre.Text = "Cost Centre"
        '
        'frmSalesMedicineRetail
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
        Me.ClientSize = New System.Drawing.Size(1072, 581)
        Me.Controls.Add(Me.lblCostCentre)
        Me.Controls.Add(Me.cboCostCentre)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCess)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.cboDoctor)
        Me.Controls.Add(Me.lblRoute)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtVAT)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtAddAmt)
        Me.Controls.Add(Me.txtLessAmt)
        Me.Controls.Add(Me.txtRoundOffAmt)
        Me.Controls.Add(Me.txtGrossSales)
        Me.Controls.Add(Me.txtDrAmt)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnOpenDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.txtLessDescription)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.txtAddDescription)
        Me.Controls.Add(Me.txtNarration)
        Me.Controls.Add(Me.cboCrAc)
        Me.Controls.Add(Me.txtVouNum)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSalesMedicineRetail"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sales Register"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblVendor, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboCrAc, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.txtAddDescription, 0)
        Me.Controls.SetChildIndex(Me.txtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtLessDescription, 0)
        Me.Controls.SetChildIndex(Me.txtName, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.btnOpenDetails, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtDrAmt, 0)
        Me.Controls.SetChildIndex(Me.txtGrossSales, 0)
        Me.Controls.SetChildIndex(Me.txtRoundOffAmt, 0)
        Me.Controls.SetChildIndex(Me.txtLessAmt, 0)
        Me.Controls.SetChildIndex(Me.txtAddAmt, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.txtVAT, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.lblRoute, 0)
        Me.Controls.SetChildIndex(Me.cboDoctor, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.txtCess, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.cboCostCentre, 0)
        Me.Controls.SetChildIndex(Me.lblCostCentre, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
