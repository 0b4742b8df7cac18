Imports HisabSys

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOMedicineWholesale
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
        Dim ToExcel3 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter3 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat5 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat6 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat7 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat8 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOMedicineWholesale))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.lblVendor = New HisabSys.Controls.LabelSp()
        Me.btnOpenDetails = New HisabSys.Controls.xButton()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.txtGrossAmount = New HisabSys.Controls.TxtBoxNum()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cboOrderBasis = New HisabSys.Controls.CboBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.txtDays = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.txtAddAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtLessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtLessDescription = New HisabSys.Controls.TxtBox()
        Me.txtAddDescription = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.txtRoundOffAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.txtNetAmount = New HisabSys.Controls.TxtBoxNum()
        Me.dgvPurchaseOrder = New HisabSys.Controls.DataGridView()
        Me.BtnFill = New HisabSys.Controls.CButton()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvPurchaseOrder, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.IsChangedByDesigner = True
        Me.dtJournalDt.Location = New System.Drawing.Point(376, 9)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.Size = New System.Drawing.Size(98, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 1
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.TextSelectFull = True
        Me.dtJournalDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.dtJournalDt.Value = "null"
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtVouNum.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtVouNum.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(150, 9)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(89, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 0
        Me.txtVouNum.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Ending
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(146, 453)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Narration"
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtNarration.Location = New System.Drawing.Point(238, 449)
        Me.txtNarration.Multiline = True
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNarration.Size = New System.Drawing.Size(426, 66)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 9
        '
        'cboCrAc
        '
        Me.cboCrAc.DataFillProperty.Sql = Nothing
        Me.cboCrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrAc.EntryValidity.Required = True
        Me.cboCrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrAc.IntegralHeight = False
        Me.cboCrAc.IsChangedByDesigner = True
        Me.cboCrAc.Location = New System.Drawing.Point(620, 8)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.NextKey = HisabSys.eNextByTab.Single
        Me.cboCrAc.Size = New System.Drawing.Size(444, 30)
        Me.cboCrAc.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 24)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Order Number"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(258, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 24)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Order Date"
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
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 12
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.ForeColor = System.Drawing.Color.DarkRed
        Me.lblVendor.Location = New System.Drawing.Point(525, 12)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(79, 24)
        Me.lblVendor.TabIndex = 18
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
        Me.btnOpenDetails.Location = New System.Drawing.Point(341, 523)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(171, 33)
        Me.btnOpenDetails.TabIndex = 13
        Me.btnOpenDetails.Text = "&Open Details"
        Me.btnOpenDetails.TextShadow = System.Drawing.Color.Blue
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(9, 524)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 14
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'txtGrossAmount
        '
        Me.txtGrossAmount.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossAmount.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtGrossAmount.EntryNumber.DecimalLength = 2
        Me.txtGrossAmount.EntryValidity.ShowErrorIcon = False
        Me.txtGrossAmount.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtGrossAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossAmount.Location = New System.Drawing.Point(929, 48)
        Me.txtGrossAmount.Name = "txtGrossAmount"
        Me.txtGrossAmount.NextKey = HisabSys.eNextByTab.Single
        Me.txtGrossAmount.Size = New System.Drawing.Size(135, 29)
        Me.txtGrossAmount.StatusBarText.StatusBarText = Nothing
        Me.txtGrossAmount.TabIndex = 15
        Me.txtGrossAmount.Text = "0.00"
        Me.txtGrossAmount.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.txtGrossAmount.VfpLike = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(675, 483)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(249, 24)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Net Purchase Order Amount"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cboOrderBasis
        '
        Me.cboOrderBasis.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboOrderBasis.DataFillProperty.Sql = Nothing
        Me.cboOrderBasis.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboOrderBasis.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOrderBasis.HintHide = True
        Me.cboOrderBasis.IntegralHeight = False
        Me.cboOrderBasis.Location = New System.Drawing.Point(150, 47)
        Me.cboOrderBasis.Name = "cboOrderBasis"
        Me.cboOrderBasis.Size = New System.Drawing.Size(191, 30)
        Me.cboOrderBasis.TabIndex = 3
        Me.cboOrderBasis.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 24)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Order Basis"
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(424, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(180, 24)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Sales Basis on Last"
        Me.Label4.Visible = False
        '
        'txtDays
        '
        Me.txtDays.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDays.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDays.EntryValidity.ShowErrorIcon = False
        Me.txtDays.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDays.IsChangedByDesigner = True
        Me.txtDays.Location = New System.Drawing.Point(622, 47)
        Me.txtDays.Name = "txtDays"
        Me.txtDays.NextKey = HisabSys.eNextByTab.Auto
        Me.txtDays.Size = New System.Drawing.Size(56, 29)
        Me.txtDays.StatusBarText.StatusBarText = Nothing
        Me.txtDays.TabIndex = 4
        Me.txtDays.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.txtDays.VfpLike = True
        Me.txtDays.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(683, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 24)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Days"
        Me.Label5.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(266, 385)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 24)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Add"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(266, 418)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 24)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Less"
        '
        'txtAddAmt
        '
        Me.txtAddAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtAddAmt.Calculator.SupportOn = True
        Me.txtAddAmt.EntryNumber.DecimalLength = 2
        Me.txtAddAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtAddAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddAmt.Location = New System.Drawing.Point(931, 382)
        Me.txtAddAmt.Name = "txtAddAmt"
        Me.txtAddAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtAddAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtAddAmt.StatusBarText.StatusBarText = Nothing
        Me.txtAddAmt.TabIndex = 6
        Me.txtAddAmt.Text = "0.00"
        Me.txtAddAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.txtAddAmt.VfpLike = True
        '
        'txtLessAmt
        '
        Me.txtLessAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtLessAmt.Calculator.SupportOn = True
        Me.txtLessAmt.EntryNumber.DecimalLength = 2
        Me.txtLessAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtLessAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessAmt.Location = New System.Drawing.Point(931, 415)
        Me.txtLessAmt.Name = "txtLessAmt"
        Me.txtLessAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtLessAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtLessAmt.StatusBarText.StatusBarText = Nothing
        Me.txtLessAmt.TabIndex = 8
        Me.txtLessAmt.Text = "0.00"
        Me.txtLessAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.txtLessAmt.VfpLike = True
        '
        'txtLessDescription
        '
        Me.txtLessDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessDescription.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtLessDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtLessDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtLessDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessDescription.Location = New System.Drawing.Point(366, 415)
        Me.txtLessDescription.Name = "txtLessDescription"
        Me.txtLessDescription.Size = New System.Drawing.Size(559, 29)
        Me.txtLessDescription.StatusBarText.StatusBarText = Nothing
        Me.txtLessDescription.TabIndex = 7
        '
        'txtAddDescription
        '
        Me.txtAddDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddDescription.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtAddDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtAddDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtAddDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddDescription.Location = New System.Drawing.Point(366, 382)
        Me.txtAddDescription.Name = "txtAddDescription"
        Me.txtAddDescription.Size = New System.Drawing.Size(559, 29)
        Me.txtAddDescription.StatusBarText.StatusBarText = Nothing
        Me.txtAddDescription.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(807, 453)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(117, 24)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Rounded Off"
        '
        'txtRoundOffAmt
        '
        Me.txtRoundOffAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRoundOffAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtRoundOffAmt.Calculator.SupportOn = True
        Me.txtRoundOffAmt.EntryNumber.DecimalLength = 2
        Me.txtRoundOffAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtRoundOffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtRoundOffAmt.Location = New System.Drawing.Point(932, 448)
        Me.txtRoundOffAmt.Name = "txtRoundOffAmt"
        Me.txtRoundOffAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtRoundOffAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtRoundOffAmt.StatusBarText.StatusBarText = Nothing
        Me.txtRoundOffAmt.TabIndex = 10
        Me.txtRoundOffAmt.Text = "0.00"
        Me.txtRoundOffAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.txtRoundOffAmt.VfpLike = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(793, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 24)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Gross Amount"
        '
        'txtNetAmount
        '
        Me.txtNetAmount.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNetAmount.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNetAmount.EntryNumber.DecimalLength = 2
        Me.txtNetAmount.EntryValidity.ShowErrorIcon = False
        Me.txtNetAmount.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtNetAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNetAmount.Location = New System.Drawing.Point(932, 483)
        Me.txtNetAmount.Name = "txtNetAmount"
        Me.txtNetAmount.NextKey = HisabSys.eNextByTab.Single
        Me.txtNetAmount.Size = New System.Drawing.Size(135, 29)
        Me.txtNetAmount.StatusBarText.StatusBarText = Nothing
        Me.txtNetAmount.TabIndex = 11
        Me.txtNetAmount.Text = "0.00"
        Me.txtNetAmount.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.txtNetAmount.VfpLike = True
        '
        'dgvPurchaseOrder
        '
        Me.dgvPurchaseOrder._RayDefaultState = False
        Me.dgvPurchaseOrder.AllowUserToAddRows = False
        Me.dgvPurchaseOrder.AlternateForeColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPurchaseOrder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPurchaseOrder.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.ColImagesArray = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPurchaseOrder.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPurchaseOrder.ColumnHeadersHeight = 23
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPurchaseOrder.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPurchaseOrder.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel3.BooleanFieldToFullRow = False
        ToExcel3.PromptForCompletion = True
        ToExcel3.PromptForSaveFile = False
        ToExcel3.SubTitle = ""
        ToExcel3.Title = ""
        ToExcel3.TransitToFullRow = False
        Me.dgvPurchaseOrder.ExcelOptions = ToExcel3
        Me.dgvPurchaseOrder.Location = New System.Drawing.Point(12, 83)
        Me.dgvPurchaseOrder.Name = "dgvPurchaseOrder"
        DGVPrinter3.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.ColumnWidth = CType(1, HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting)
        DGVPrinter3.DocName = Nothing
        DGVPrinter3.Footer = Nothing
        DGVPrinter3.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.FooterColor = System.Drawing.Color.Black
        DGVPrinter3.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat5.Alignment = System.Drawing.StringAlignment.Center
        StringFormat5.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat5.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat5.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat5.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.FooterFormat = StringFormat5
        DGVPrinter3.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.FooterSpacing = 0!
        DGVPrinter3.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter3.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.HeaderColorCustom = False
        DGVPrinter3.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter3.KeepRowsTogether = True
        DGVPrinter3.Owner = Nothing
        DGVPrinter3.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter3.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter3.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat6.Alignment = System.Drawing.StringAlignment.Far
        StringFormat6.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat6.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat6.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat6.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.PageNumberFormat = StringFormat6
        DGVPrinter3.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.PageNumberInHeader = False
        DGVPrinter3.PageNumberOnSeparateLine = False
        DGVPrinter3.PageNumbers = True
        DGVPrinter3.PageSeparator = " of "
        DGVPrinter3.PageText = "Page "
        DGVPrinter3.PartText = " - Part "
        DGVPrinter3.PorportionalColumns = False
        DGVPrinter3.PreviewDialog = Nothing
        DGVPrinter3.PreviewDialogIcon = Nothing
        DGVPrinter3.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter3.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter3.PrintColumnHeaders = Nothing
        DGVPrinter3.PrinterName = Nothing
        DGVPrinter3.PrintFooter = True
        DGVPrinter3.PrintHeader = True
        DGVPrinter3.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter3.PrintPreviewZoom = 1.0R
        DGVPrinter3.PrintRowHeaders = New Boolean?(False)
        DGVPrinter3.PrintSummary = False
        DGVPrinter3.RowHeaderCellDefaultText = vbTab
        DGVPrinter3.RowHeaderCellStyle = Nothing
        DGVPrinter3.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter3.ShowTotalPageNumber = False
        DGVPrinter3.SkipColumns = ""
        DGVPrinter3.SubTitle = Nothing
        DGVPrinter3.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter3.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat7.Alignment = System.Drawing.StringAlignment.Center
        StringFormat7.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat7.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat7.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat7.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.SubTitleFormat = StringFormat7
        DGVPrinter3.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.SubTitleSpacing = 0!
        DGVPrinter3.SummryPanel = Nothing
        DGVPrinter3.TableAlignment = CType(0, HisabSys.DGVPrinterHelper.DGVPrinter.Alignment)
        DGVPrinter3.Title = Nothing
        DGVPrinter3.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.TitleColor = System.Drawing.Color.Black
        DGVPrinter3.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat8.Alignment = System.Drawing.StringAlignment.Center
        StringFormat8.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat8.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat8.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat8.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.TitleFormat = StringFormat8
        DGVPrinter3.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.TitleSpacing = 0!
        Me.dgvPurchaseOrder.PrintOptions = DGVPrinter3
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPurchaseOrder.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvPurchaseOrder.RowHeadersWidth = 41
        Me.dgvPurchaseOrder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPurchaseOrder.Size = New System.Drawing.Size(1053, 293)
        Me.dgvPurchaseOrder.SumColumns = Nothing
        Me.dgvPurchaseOrder.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.TabIndex = 37
        Me.dgvPurchaseOrder.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'BtnFill
        '
        Me.BtnFill.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.BtnFill.Border.Color = System.Drawing.Color.DimGray
        Me.BtnFill.Border.ModeOn = True
        Me.BtnFill.FillColor.FillColor = System.Drawing.Color.Empty
        Me.BtnFill.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.BtnFill.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.BtnFill.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.BtnFill.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BtnFill.ForeColor = System.Drawing.Color.Black
        Me.BtnFill.ImageIndex = 0
        Me.BtnFill.IsClicked = False
        Me.BtnFill.Location = New System.Drawing.Point(12, 385)
        Me.BtnFill.Name = "BtnFill"
        Me.BtnFill.Size = New System.Drawing.Size(110, 87)
        Me.BtnFill.TabIndex = 38
        Me.BtnFill.Text = "Fill Items"
        Me.BtnFill.UseVisualStyleBackColor = True
        '
        'frmPOMedicineWholesale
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
        Me.ClientSize = New System.Drawing.Size(1072, 564)
        Me.Controls.Add(Me.BtnFill)
        Me.Controls.Add(Me.dgvPurchaseOrder)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtNetAmount)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtRoundOffAmt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtAddAmt)
        Me.Controls.Add(Me.txtLessAmt)
        Me.Controls.Add(Me.txtLessDescription)
        Me.Controls.Add(Me.txtAddDescription)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDays)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboOrderBasis)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtGrossAmount)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnOpenDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label6)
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
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPOMedicineWholesale"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase Order"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblVendor, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboCrAc, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.btnOpenDetails, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtGrossAmount, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.cboOrderBasis, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtDays, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtAddDescription, 0)
        Me.Controls.SetChildIndex(Me.txtLessDescription, 0)
        Me.Controls.SetChildIndex(Me.txtLessAmt, 0)
        Me.Controls.SetChildIndex(Me.txtAddAmt, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.txtRoundOffAmt, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.txtNetAmount, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.dgvPurchaseOrder, 0)
        Me.Controls.SetChildIndex(Me.BtnFill, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvPurchaseOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents lblVendor As HisabSys.Controls.LabelSp
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents txtGrossAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents cboOrderBasis As HisabSys.Controls.CboBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtDays As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNetAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dgvPurchaseOrder As HisabSys.Controls.DataGridView
    Friend WithEvents BtnFill As HisabSys.Controls.CButton
End Class
End Namespace
