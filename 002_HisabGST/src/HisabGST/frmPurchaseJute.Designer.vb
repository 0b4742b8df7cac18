Namespace HisabGST
Partial Class frmPurchaseJute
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
        Dim EE1 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim oDGVPrinter1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPurchaseJute))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.Label6 = New HisabSys.Controls.Label()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.txtDrAmt = New HisabSys.Controls.TxtBoxNum()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Label1 = New HisabSys.Controls.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.lblVendor = New HisabSys.Controls.Label()
        Me.btnOpenDetails = New HisabSys.Controls.xButton()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Label13 = New HisabSys.Controls.Label()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.txtRoundOffAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.txtLessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddDescription = New HisabSys.Controls.TxtBox()
        Me.txtLessDescription = New HisabSys.Controls.TxtBox()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.Label7 = New HisabSys.Controls.Label()
        Me.txtGrossPurchase = New HisabSys.Controls.TxtBoxNum()
        Me.Label8 = New HisabSys.Controls.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdDocuments = New HisabSys.Controls.CButton()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.txtVAT = New HisabSys.Controls.TxtBoxNum()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.HisabGST.WaitForm1), True, True)
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.btnCashbook = New HisabSys.Controls.CButton()
        Me.btnLedger = New HisabSys.Controls.CButton()
        Me.Label9 = New HisabSys.Controls.Label()
        Me.txtMRno = New HisabSys.Controls.TxtBox()
        Me.dtMrDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.txtBroker = New HisabSys.Controls.TxtBox()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.dtChallanDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label12 = New HisabSys.Controls.Label()
        Me.txtChallanNo = New HisabSys.Controls.TxtBox()
        Me.Label14 = New HisabSys.Controls.Label()
        Me.dtRukaDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label15 = New HisabSys.Controls.Label()
        Me.txtRukaNo = New HisabSys.Controls.TxtBox()
        Me.Label16 = New HisabSys.Controls.Label()
        Me.txtExDepo = New HisabSys.Controls.TxtBox()
        Me.Label17 = New HisabSys.Controls.Label()
        Me.txtLorryNo = New HisabSys.Controls.TxtBox()
        Me.Label18 = New HisabSys.Controls.Label()
        Me.txtWayBillNo = New HisabSys.Controls.TxtBox()
        Me.Label19 = New HisabSys.Controls.Label()
        Me.btnFilter = New HisabSys.Controls.CButton()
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
        Me.txtVouNum.EntryValidity.Required = True
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(130, 9)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(182, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(115, 431)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.StatusBarText.StatusBarText = Nothing
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Narration"
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(208, 428)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(466, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 18
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.ShowErrorIcon = False
        Me.txtDrAmt.EntryValidity.ValidityTyp = CType((HisabSys.eEntryValidity.None Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDrAmt.Location = New System.Drawing.Point(932, 318)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtDrAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 13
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
        Me.cboCrAc.Location = New System.Drawing.Point(130, 44)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.Size = New System.Drawing.Size(422, 30)
        Me.cboCrAc.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 24)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Bill Number"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(318, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 24)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Purchase Date"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Location = New System.Drawing.Point(528, 496)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 21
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
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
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
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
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
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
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
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnFind.TabIndex = 2
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.ForeColor = System.Drawing.Color.DarkRed
        Me.lblVendor.Location = New System.Drawing.Point(8, 48)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(79, 24)
        Me.lblVendor.StatusBarText.StatusBarText = Nothing
        Me.lblVendor.TabIndex = 28
        Me.lblVendor.Text = "Vendor"
        '
        'btnOpenDetails
        '
        Me.btnOpenDetails.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnOpenDetails.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnOpenDetails.Location = New System.Drawing.Point(427, 500)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(95, 33)
        Me.btnOpenDetails.TabIndex = 22
        Me.btnOpenDetails.Text = "&Open Details"
        Me.btnOpenDetails.TextShadow = System.Drawing.Color.Blue
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(9, 500)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 23
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(796, 322)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 24)
        Me.Label13.StatusBarText.StatusBarText = Nothing
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Purchase Amt"
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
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
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Enabled = False
        EE1.BooleanFieldToFullRow = False
        EE1.PromptForCompletion = True
        EE1.PromptForSaveFile = False
        EE1.SubTitle = ""
        EE1.Title = ""
        EE1.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = EE1
        Me.DataGridView1.Location = New System.Drawing.Point(8, 156)
        Me.DataGridView1.Name = "DataGridView1"
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        StringFormat2.Alignment = System.Drawing.StringAlignment.Far
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        oDGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        oDGVPrinter1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        oDGVPrinter1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        oDGVPrinter1.DocName = Nothing
        oDGVPrinter1.Footer = Nothing
        oDGVPrinter1.FooterAlignment = System.Drawing.StringAlignment.Center
        oDGVPrinter1.FooterColor = System.Drawing.Color.Black
        oDGVPrinter1.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        oDGVPrinter1.FooterFormat = StringFormat1
        oDGVPrinter1.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        oDGVPrinter1.FooterSpacing = 0!
        oDGVPrinter1.HeaderBackColor = System.Drawing.Color.LightGray
        oDGVPrinter1.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        oDGVPrinter1.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        oDGVPrinter1.HeaderColorCustom = False
        oDGVPrinter1.HeaderForeColor = System.Drawing.Color.Maroon
        oDGVPrinter1.KeepRowsTogether = True
        oDGVPrinter1.Owner = Nothing
        oDGVPrinter1.PageNumberAlignment = System.Drawing.StringAlignment.Far
        oDGVPrinter1.PageNumberColor = System.Drawing.Color.Black
        oDGVPrinter1.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        oDGVPrinter1.PageNumberFormat = StringFormat2
        oDGVPrinter1.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        oDGVPrinter1.PageNumberInHeader = False
        oDGVPrinter1.PageNumberOnSeparateLine = False
        oDGVPrinter1.PageNumbers = True
        oDGVPrinter1.PageSeparator = " of "
        oDGVPrinter1.PageText = "Page "
        oDGVPrinter1.PartText = " - Part "
        oDGVPrinter1.PorportionalColumns = False
        oDGVPrinter1.PreviewDialog = Nothing
        oDGVPrinter1.PreviewDialogIcon = Nothing
        oDGVPrinter1.PreviewPages = HisabSys.ePreviewPages.OnePage
        oDGVPrinter1.PreviewZoom = HisabSys.ePreviewZoom.z100
        oDGVPrinter1.PrintColumnHeaders = Nothing
        oDGVPrinter1.PrinterName = Nothing
        oDGVPrinter1.PrintFooter = True
        oDGVPrinter1.PrintHeader = True
        oDGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        oDGVPrinter1.PrintPreviewZoom = 1R
        oDGVPrinter1.PrintRowHeaders = New System.Nullable(Of Boolean)(False)
        oDGVPrinter1.PrintSummary = False
        oDGVPrinter1.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        oDGVPrinter1.RowHeaderCellStyle = Nothing
        oDGVPrinter1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.CellHeight
        oDGVPrinter1.ShowTotalPageNumber = False
        oDGVPrinter1.SkipColumns = ""
        oDGVPrinter1.SubTitle = Nothing
        oDGVPrinter1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        oDGVPrinter1.SubTitleColor = System.Drawing.Color.Black
        oDGVPrinter1.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        oDGVPrinter1.SubTitleFormat = StringFormat3
        oDGVPrinter1.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        oDGVPrinter1.SubTitleSpacing = 0!
        oDGVPrinter1.SummryPanel = Nothing
        oDGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
        oDGVPrinter1.Title = Nothing
        oDGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        oDGVPrinter1.TitleColor = System.Drawing.Color.Black
        oDGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        oDGVPrinter1.TitleFormat = StringFormat4
        oDGVPrinter1.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        oDGVPrinter1.TitleSpacing = 0!
        Me.DataGridView1.PrintOptions = oDGVPrinter1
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
        Me.DataGridView1.Size = New System.Drawing.Size(1057, 150)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 40
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'txtRoundOffAmt
        '
        Me.txtRoundOffAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRoundOffAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtRoundOffAmt.Calculator.SupportOn = True
        Me.txtRoundOffAmt.EntryNumber.DecimalLength = 2
        Me.txtRoundOffAmt.EntryValidity.ValidityTyp = CType((HisabSys.eEntryValidity.None Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtRoundOffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtRoundOffAmt.Location = New System.Drawing.Point(932, 423)
        Me.txtRoundOffAmt.Name = "txtRoundOffAmt"
        Me.txtRoundOffAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtRoundOffAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtRoundOffAmt.StatusBarText.StatusBarText = Nothing
        Me.txtRoundOffAmt.TabIndex = 19
        Me.txtRoundOffAmt.Text = "0.00"
        Me.txtRoundOffAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtRoundOffAmt.VfpLike = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(708, 427)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 24)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Rounded Off"
        '
        'txtLessAmt
        '
        Me.txtLessAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLessAmt.Calculator.SupportOn = True
        Me.txtLessAmt.EntryNumber.DecimalLength = 2
        Me.txtLessAmt.EntryValidity.ValidityTyp = CType((HisabSys.eEntryValidity.None Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtLessAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessAmt.Location = New System.Drawing.Point(932, 388)
        Me.txtLessAmt.Name = "txtLessAmt"
        Me.txtLessAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtLessAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtLessAmt.StatusBarText.StatusBarText = Nothing
        Me.txtLessAmt.TabIndex = 17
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
        Me.txtAddAmt.EntryValidity.ValidityTyp = CType((HisabSys.eEntryValidity.None Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtAddAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddAmt.Location = New System.Drawing.Point(932, 353)
        Me.txtAddAmt.Name = "txtAddAmt"
        Me.txtAddAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtAddAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtAddAmt.StatusBarText.StatusBarText = Nothing
        Me.txtAddAmt.TabIndex = 15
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
        Me.txtAddDescription.Location = New System.Drawing.Point(208, 353)
        Me.txtAddDescription.Name = "txtAddDescription"
        Me.txtAddDescription.Size = New System.Drawing.Size(718, 29)
        Me.txtAddDescription.StatusBarText.StatusBarText = Nothing
        Me.txtAddDescription.TabIndex = 14
        '
        'txtLessDescription
        '
        Me.txtLessDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessDescription.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLessDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtLessDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtLessDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessDescription.Location = New System.Drawing.Point(208, 388)
        Me.txtLessDescription.Name = "txtLessDescription"
        Me.txtLessDescription.Size = New System.Drawing.Size(718, 29)
        Me.txtLessDescription.StatusBarText.StatusBarText = Nothing
        Me.txtLessDescription.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(115, 391)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 24)
        Me.Label5.StatusBarText.StatusBarText = Nothing
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Less"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(115, 356)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 24)
        Me.Label7.StatusBarText.StatusBarText = Nothing
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Add"
        '
        'txtGrossPurchase
        '
        Me.txtGrossPurchase.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossPurchase.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtGrossPurchase.EntryNumber.DecimalLength = 2
        Me.txtGrossPurchase.EntryValidity.ShowErrorIcon = False
        Me.txtGrossPurchase.EntryValidity.ValidityTyp = CType((HisabSys.eEntryValidity.None Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtGrossPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossPurchase.Location = New System.Drawing.Point(932, 456)
        Me.txtGrossPurchase.Name = "txtGrossPurchase"
        Me.txtGrossPurchase.NextKey = HisabSys.eNextByTab.Auto
        Me.txtGrossPurchase.Size = New System.Drawing.Size(135, 29)
        Me.txtGrossPurchase.StatusBarText.StatusBarText = Nothing
        Me.txtGrossPurchase.TabIndex = 20
        Me.txtGrossPurchase.Text = "0.00"
        Me.txtGrossPurchase.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtGrossPurchase.VfpLike = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(708, 460)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(195, 24)
        Me.Label8.StatusBarText.StatusBarText = Nothing
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Net Purchase Amount"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdDocuments
        '
        Me.cmdDocuments.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.cmdDocuments.Border.Color = System.Drawing.Color.DimGray
        Me.cmdDocuments.Border.ModeOn = True
        Me.cmdDocuments.FillColor.FillColor = System.Drawing.Color.Empty
        Me.cmdDocuments.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.cmdDocuments.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.cmdDocuments.FillColor.FillType = HisabSys.eFillType.Solid
        Me.cmdDocuments.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cmdDocuments.ForeColor = System.Drawing.Color.Black
        Me.cmdDocuments.ImageIndex = 0
        Me.cmdDocuments.IsClicked = False
        Me.cmdDocuments.Location = New System.Drawing.Point(324, 500)
        Me.cmdDocuments.Name = "cmdDocuments"
        Me.cmdDocuments.Size = New System.Drawing.Size(97, 33)
        Me.cmdDocuments.TabIndex = 24
        Me.cmdDocuments.Text = "Documents"
        Me.cmdDocuments.UseVisualStyleBackColor = True
        Me.cmdDocuments.Visible = False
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
        Me.dtJournalDt.Location = New System.Drawing.Point(454, 9)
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(654, 323)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 24)
        Me.Label4.StatusBarText.StatusBarText = Nothing
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "TAX"
        Me.Label4.Visible = False
        '
        'txtVAT
        '
        Me.txtVAT.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVAT.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtVAT.EntryNumber.DecimalLength = 2
        Me.txtVAT.EntryValidity.ShowErrorIcon = False
        Me.txtVAT.EntryValidity.ValidityTyp = CType((HisabSys.eEntryValidity.None Or HisabSys.eEntryValidity.Numbers), HisabSys.eEntryValidity)
        Me.txtVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtVAT.Location = New System.Drawing.Point(705, 318)
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.NextKey = HisabSys.eNextByTab.Auto
        Me.txtVAT.Size = New System.Drawing.Size(49, 29)
        Me.txtVAT.StatusBarText.StatusBarText = Nothing
        Me.txtVAT.TabIndex = 26
        Me.txtVAT.Text = "0.00"
        Me.txtVAT.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtVAT.VfpLike = True
        Me.txtVAT.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Controls.Add(Me.CButton1)
        Me.Panel3.Controls.Add(Me.btnCashbook)
        Me.Panel3.Controls.Add(Me.btnLedger)
        Me.Panel3.Location = New System.Drawing.Point(7, 334)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(93, 110)
        Me.Panel3.TabIndex = 61
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.CButton1.TabIndex = 2
        Me.CButton1.Text = "&Vendor"
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'btnCashbook
        '
        Me.btnCashbook.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnCashbook.TabIndex = 1
        Me.btnCashbook.Text = "&Cashbook"
        Me.btnCashbook.UseVisualStyleBackColor = True
        '
        'btnLedger
        '
        Me.btnLedger.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.Label9.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(564, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 24)
        Me.Label9.StatusBarText.StatusBarText = Nothing
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "M.R. No"
        '
        'txtMRno
        '
        Me.txtMRno.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMRno.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtMRno.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtMRno.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtMRno.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtMRno.Location = New System.Drawing.Point(678, 9)
        Me.txtMRno.Name = "txtMRno"
        Me.txtMRno.Size = New System.Drawing.Size(138, 29)
        Me.txtMRno.StatusBarText.StatusBarText = Nothing
        Me.txtMRno.TabIndex = 5
        '
        'dtMrDt
        '
        Me.dtMrDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtMrDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtMrDt.CenturyBySystem = False
        Me.dtMrDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtMrDt.DefaultValueBy = HisabSys.eDefaDateValueBy.Now
        Me.dtMrDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtMrDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtMrDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtMrDt.IsChangedByDesigner = True
        Me.dtMrDt.Location = New System.Drawing.Point(969, 9)
        Me.dtMrDt.Name = "dtMrDt"
        Me.dtMrDt.NextKey = HisabSys.eNextByTab.Auto
        Me.dtMrDt.Size = New System.Drawing.Size(98, 29)
        Me.dtMrDt.StatusBarText.StatusBarText = Nothing
        Me.dtMrDt.TabIndex = 6
        Me.dtMrDt.Text = "__/__/__"
        Me.dtMrDt.TextSelectFull = True
        Me.dtMrDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtMrDt.Value = "null"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(836, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 24)
        Me.Label10.StatusBarText.StatusBarText = Nothing
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "M.R. Date"
        '
        'txtBroker
        '
        Me.txtBroker.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBroker.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtBroker.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBroker.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtBroker.Location = New System.Drawing.Point(130, 80)
        Me.txtBroker.Name = "txtBroker"
        Me.txtBroker.NextKey = HisabSys.eNextByTab.Auto
        Me.txtBroker.Size = New System.Drawing.Size(248, 29)
        Me.txtBroker.StatusBarText.StatusBarText = Nothing
        Me.txtBroker.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 24)
        Me.Label11.StatusBarText.StatusBarText = Nothing
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Broker"
        '
        'dtChallanDt
        '
        Me.dtChallanDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtChallanDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtChallanDt.CenturyBySystem = False
        Me.dtChallanDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtChallanDt.DefaultValueBy = HisabSys.eDefaDateValueBy.Now
        Me.dtChallanDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtChallanDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtChallanDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtChallanDt.IsChangedByDesigner = True
        Me.dtChallanDt.Location = New System.Drawing.Point(969, 43)
        Me.dtChallanDt.Name = "dtChallanDt"
        Me.dtChallanDt.NextKey = HisabSys.eNextByTab.Auto
        Me.dtChallanDt.Size = New System.Drawing.Size(98, 29)
        Me.dtChallanDt.StatusBarText.StatusBarText = Nothing
        Me.dtChallanDt.TabIndex = 8
        Me.dtChallanDt.Text = "__/__/__"
        Me.dtChallanDt.TextSelectFull = True
        Me.dtChallanDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtChallanDt.Value = "null"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(836, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(116, 24)
        Me.Label12.StatusBarText.StatusBarText = Nothing
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Challan Date"
        '
        'txtChallanNo
        '
        Me.txtChallanNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtChallanNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtChallanNo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtChallanNo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtChallanNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtChallanNo.Location = New System.Drawing.Point(678, 43)
        Me.txtChallanNo.Name = "txtChallanNo"
        Me.txtChallanNo.Size = New System.Drawing.Size(138, 29)
        Me.txtChallanNo.StatusBarText.StatusBarText = Nothing
        Me.txtChallanNo.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(564, 44)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 24)
        Me.Label14.StatusBarText.StatusBarText = Nothing
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Challan No"
        '
        'dtRukaDt
        '
        Me.dtRukaDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtRukaDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtRukaDt.CenturyBySystem = False
        Me.dtRukaDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtRukaDt.DefaultValueBy = HisabSys.eDefaDateValueBy.Now
        Me.dtRukaDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtRukaDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtRukaDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtRukaDt.IsChangedByDesigner = True
        Me.dtRukaDt.Location = New System.Drawing.Point(969, 78)
        Me.dtRukaDt.Name = "dtRukaDt"
        Me.dtRukaDt.NextKey = HisabSys.eNextByTab.Auto
        Me.dtRukaDt.Size = New System.Drawing.Size(98, 29)
        Me.dtRukaDt.StatusBarText.StatusBarText = Nothing
        Me.dtRukaDt.TabIndex = 10
        Me.dtRukaDt.Text = "__/__/__"
        Me.dtRukaDt.TextSelectFull = True
        Me.dtRukaDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtRukaDt.Value = "null"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(836, 80)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 24)
        Me.Label15.StatusBarText.StatusBarText = Nothing
        Me.Label15.TabIndex = 37
        Me.Label15.Text = "Ruka Date"
        '
        'txtRukaNo
        '
        Me.txtRukaNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRukaNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtRukaNo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtRukaNo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtRukaNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtRukaNo.Location = New System.Drawing.Point(678, 78)
        Me.txtRukaNo.Name = "txtRukaNo"
        Me.txtRukaNo.Size = New System.Drawing.Size(138, 29)
        Me.txtRukaNo.StatusBarText.StatusBarText = Nothing
        Me.txtRukaNo.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(564, 79)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 24)
        Me.Label16.StatusBarText.StatusBarText = Nothing
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Ruka No"
        '
        'txtExDepo
        '
        Me.txtExDepo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtExDepo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtExDepo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtExDepo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtExDepo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtExDepo.Location = New System.Drawing.Point(130, 115)
        Me.txtExDepo.Name = "txtExDepo"
        Me.txtExDepo.NextKey = HisabSys.eNextByTab.Auto
        Me.txtExDepo.Size = New System.Drawing.Size(248, 29)
        Me.txtExDepo.StatusBarText.StatusBarText = Nothing
        Me.txtExDepo.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 118)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 24)
        Me.Label17.StatusBarText.StatusBarText = Nothing
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Ex"
        '
        'txtLorryNo
        '
        Me.txtLorryNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLorryNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtLorryNo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtLorryNo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtLorryNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLorryNo.Location = New System.Drawing.Point(502, 115)
        Me.txtLorryNo.Name = "txtLorryNo"
        Me.txtLorryNo.Size = New System.Drawing.Size(204, 29)
        Me.txtLorryNo.StatusBarText.StatusBarText = Nothing
        Me.txtLorryNo.TabIndex = 11
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(406, 118)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 24)
        Me.Label18.StatusBarText.StatusBarText = Nothing
        Me.Label18.TabIndex = 39
        Me.Label18.Text = "Lorry No"
        '
        'txtWayBillNo
        '
        Me.txtWayBillNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtWayBillNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtWayBillNo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtWayBillNo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtWayBillNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtWayBillNo.Location = New System.Drawing.Point(863, 115)
        Me.txtWayBillNo.Name = "txtWayBillNo"
        Me.txtWayBillNo.Size = New System.Drawing.Size(204, 29)
        Me.txtWayBillNo.StatusBarText.StatusBarText = Nothing
        Me.txtWayBillNo.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(730, 116)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(106, 24)
        Me.Label19.StatusBarText.StatusBarText = Nothing
        Me.Label19.TabIndex = 81
        Me.Label19.Text = "Way Bill No"
        '
        'btnFilter
        '
        Me.btnFilter.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnFilter.Location = New System.Drawing.Point(9, 455)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(89, 38)
        Me.btnFilter.TabIndex = 82
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'frmPurchaseJute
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
        Me.ClientSize = New System.Drawing.Size(1072, 538)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.txtWayBillNo)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtLorryNo)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtExDepo)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.dtRukaDt)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtRukaNo)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.dtChallanDt)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtChallanNo)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtBroker)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.dtMrDt)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtMRno)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtVAT)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.cmdDocuments)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtAddAmt)
        Me.Controls.Add(Me.txtLessAmt)
        Me.Controls.Add(Me.txtRoundOffAmt)
        Me.Controls.Add(Me.txtGrossPurchase)
        Me.Controls.Add(Me.txtDrAmt)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnOpenDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtLessDescription)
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
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPurchaseJute"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblVendor, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboCrAc, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.txtAddDescription, 0)
        Me.Controls.SetChildIndex(Me.txtLessDescription, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.btnOpenDetails, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtDrAmt, 0)
        Me.Controls.SetChildIndex(Me.txtGrossPurchase, 0)
        Me.Controls.SetChildIndex(Me.txtRoundOffAmt, 0)
        Me.Controls.SetChildIndex(Me.txtLessAmt, 0)
        Me.Controls.SetChildIndex(Me.txtAddAmt, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.cmdDocuments, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.txtVAT, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.txtMRno, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.dtMrDt, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.txtBroker, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.txtChallanNo, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.dtChallanDt, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.txtRukaNo, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.dtRukaDt, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.txtExDepo, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.txtLorryNo, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.txtWayBillNo, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
