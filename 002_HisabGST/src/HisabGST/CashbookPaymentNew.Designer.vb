Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CashbookPaymentNew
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
        Dim ExcelOptions1 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim PrintOptions1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CashbookPaymentNew))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.txtDrAmt = New HisabSys.Controls.TxtBoxNum()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.lblDrAccAmt = New System.Windows.Forms.Label()
        Me.lblCrAccAmt = New System.Windows.Forms.Label()
        Me.cboDrAc = New HisabSys.Controls.CboBox()
        Me.btnAccountList = New HisabSys.Controls.CButton()
        Me.btnLedger = New HisabSys.Controls.CButton()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.btnBillWise = New HisabSys.Controls.CButton()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.Panel1.SuspendLayout
        CType(Me.DataGridView1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 24)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 24)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Voucher Number"
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtVouNum.EntryRange.DateMax = New Date(0L)
        Me.txtVouNum.EntryRange.DateMin = New Date(0L)
        Me.txtVouNum.EntryTimeCasing = HisabSys.eEntryCaseMask.UpperCaseOnly
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(182, 46)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(227, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 1
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDrAmt.Calculator.SupportOn = true
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.Required = true
        Me.txtDrAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDrAmt.IsChangedByDesigner = true
        Me.txtDrAmt.Location = New System.Drawing.Point(182, 121)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.Size = New System.Drawing.Size(225, 29)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 3
        Me.txtDrAmt.Text = "0.00"
        Me.txtDrAmt.VfpLike = true
        '
        'cboCrAc
        '
        Me.cboCrAc.DataFillProperty.Sql = Nothing
        Me.cboCrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrAc.EntryValidity.Required = true
        Me.cboCrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboCrAc.IntegralHeight = false
        Me.cboCrAc.IsChangedByDesigner = true
        Me.cboCrAc.Location = New System.Drawing.Point(182, 159)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.Size = New System.Drawing.Size(470, 30)
        Me.cboCrAc.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(130, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 24)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "To"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 24)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Amount"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Location = New System.Drawing.Point(352, 382)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 6
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = true
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = false
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = true
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = true
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = false
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = true
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = true
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = false
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = true
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnAdd.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdd.Border.ModeOn = true
        Me.btnAdd.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = false
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = true
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = true
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = false
        Me.btnPrint.Location = New System.Drawing.Point(92, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = true
        '
        'btnFind
        '
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnFind.Border.Color = System.Drawing.Color.DimGray
        Me.btnFind.Border.ModeOn = true
        Me.btnFind.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFind.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFind.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFind.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnFind.ForeColor = System.Drawing.Color.Black
        Me.btnFind.ImageIndex = 0
        Me.btnFind.IsClicked = false
        Me.btnFind.Location = New System.Drawing.Point(2, 2)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(87, 33)
        Me.btnFind.TabIndex = 0
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = true
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNarration.EntryRange.DateMax = New Date(0L)
        Me.txtNarration.EntryRange.DateMin = New Date(0L)
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(182, 199)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(683, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Narration"
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = true
        Me.oAEM1.FocusForAdd = Me.dtJournalDt
        Me.oAEM1.FocusForEdit = Me.dtJournalDt
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.dtJournalDt.CenturyBySystem = false
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(0L)
        Me.dtJournalDt.EntryRange.DateMin = New Date(0L)
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(182, 9)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.ShowErrorIcon = false
        Me.dtJournalDt.Size = New System.Drawing.Size(98, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 0
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.TextSelectFull = true
        Me.dtJournalDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtJournalDt.Value = "null"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.Location = New System.Drawing.Point(132, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 24)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "By"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        '
        '
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(10, 385)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 7
        '
        '
        '
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        '
        '
        '
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'lblDrAccAmt
        '
        Me.lblDrAccAmt.AutoSize = true
        Me.lblDrAccAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblDrAccAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblDrAccAmt.Location = New System.Drawing.Point(653, 86)
        Me.lblDrAccAmt.Name = "lblDrAccAmt"
        Me.lblDrAccAmt.Size = New System.Drawing.Size(34, 24)
        Me.lblDrAccAmt.TabIndex = 14
        Me.lblDrAccAmt.Text = "Dr."
        '
        'lblCrAccAmt
        '
        Me.lblCrAccAmt.AutoSize = true
        Me.lblCrAccAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblCrAccAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblCrAccAmt.Location = New System.Drawing.Point(655, 163)
        Me.lblCrAccAmt.Name = "lblCrAccAmt"
        Me.lblCrAccAmt.Size = New System.Drawing.Size(34, 24)
        Me.lblCrAccAmt.TabIndex = 15
        Me.lblCrAccAmt.Text = "Cr."
        '
        'cboDrAc
        '
        Me.cboDrAc.DataFillProperty.Sql = Nothing
        Me.cboDrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDrAc.EntryValidity.Required = true
        Me.cboDrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboDrAc.IntegralHeight = false
        Me.cboDrAc.IsChangedByDesigner = true
        Me.cboDrAc.Location = New System.Drawing.Point(182, 83)
        Me.cboDrAc.Name = "cboDrAc"
        Me.cboDrAc.Size = New System.Drawing.Size(469, 30)
        Me.cboDrAc.TabIndex = 2
        '
        'btnAccountList
        '
        Me.btnAccountList.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnAccountList.Border.Color = System.Drawing.Color.DimGray
        Me.btnAccountList.Border.ModeOn = true
        Me.btnAccountList.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAccountList.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnAccountList.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnAccountList.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnAccountList.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAccountList.ForeColor = System.Drawing.Color.Black
        Me.btnAccountList.ImageIndex = 0
        Me.btnAccountList.IsClicked = false
        Me.btnAccountList.Location = New System.Drawing.Point(772, 2)
        Me.btnAccountList.Name = "btnAccountList"
        Me.btnAccountList.Size = New System.Drawing.Size(119, 30)
        Me.btnAccountList.TabIndex = 19
        Me.btnAccountList.Text = "Acco&unt List"
        Me.btnAccountList.UseVisualStyleBackColor = true
        '
        'btnLedger
        '
        Me.btnLedger.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnLedger.Border.Color = System.Drawing.Color.DimGray
        Me.btnLedger.Border.ModeOn = true
        Me.btnLedger.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnLedger.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnLedger.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnLedger.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnLedger.Font = New System.Drawing.Font("Arial", 12!)
        Me.btnLedger.ForeColor = System.Drawing.Color.Black
        Me.btnLedger.ImageIndex = 0
        Me.btnLedger.IsClicked = false
        Me.btnLedger.Location = New System.Drawing.Point(773, 32)
        Me.btnLedger.Name = "btnLedger"
        Me.btnLedger.Size = New System.Drawing.Size(120, 29)
        Me.btnLedger.TabIndex = 18
        Me.btnLedger.Text = "Led&ger"
        Me.btnLedger.UseVisualStyleBackColor = true
        '
        'btnFilter
        '
        Me.btnFilter.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnFilter.Border.Color = System.Drawing.Color.DimGray
        Me.btnFilter.Border.ModeOn = true
        Me.btnFilter.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFilter.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFilter.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFilter.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFilter.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnFilter.ForeColor = System.Drawing.Color.Black
        Me.btnFilter.ImageIndex = 0
        Me.btnFilter.IsClicked = false
        Me.btnFilter.Location = New System.Drawing.Point(774, 61)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(119, 30)
        Me.btnFilter.TabIndex = 21
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = true
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.CButton1.Border.Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = true
        Me.CButton1.Enabled = false
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.CButton1.Font = New System.Drawing.Font("Arial", 10!, System.Drawing.FontStyle.Bold)
        Me.CButton1.ForeColor = System.Drawing.Color.White
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = false
        Me.CButton1.Location = New System.Drawing.Point(769, 114)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(128, 31)
        Me.CButton1.TabIndex = 26
        Me.CButton1.Text = "Update Bill Wise"
        Me.CButton1.UseVisualStyleBackColor = true
        '
        'btnBillWise
        '
        Me.btnBillWise.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnBillWise.Border.Color = System.Drawing.Color.DimGray
        Me.btnBillWise.Border.ModeOn = true
        Me.btnBillWise.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnBillWise.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnBillWise.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnBillWise.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnBillWise.Font = New System.Drawing.Font("Arial", 12!)
        Me.btnBillWise.ForeColor = System.Drawing.Color.Black
        Me.btnBillWise.ImageIndex = 0
        Me.btnBillWise.IsClicked = false
        Me.btnBillWise.Location = New System.Drawing.Point(769, 145)
        Me.btnBillWise.Name = "btnBillWise"
        Me.btnBillWise.Size = New System.Drawing.Size(128, 33)
        Me.btnBillWise.TabIndex = 25
        Me.btnBillWise.Text = "Bill Wise"
        Me.btnBillWise.UseVisualStyleBackColor = true
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = false
        Me.DataGridView1.AllowUserToAddRows = false
        Me.DataGridView1.AllowUserToDeleteRows = false
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColImagesArray = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 23
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ExcelOptions1.BooleanFieldToFullRow = false
        ExcelOptions1.PromptForCompletion = true
        ExcelOptions1.PromptForSaveFile = false
        ExcelOptions1.SubTitle = ""
        ExcelOptions1.Title = ""
        ExcelOptions1.TransitToFullRow = false
        Me.DataGridView1.ExcelOptions = ExcelOptions1
        Me.DataGridView1.Location = New System.Drawing.Point(13, 236)
        Me.DataGridView1.Name = "DataGridView1"
        PrintOptions1.CellAlignment = System.Drawing.StringAlignment.Near
        PrintOptions1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        PrintOptions1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        PrintOptions1.DocName = Nothing
        PrintOptions1.Footer = Nothing
        PrintOptions1.FooterAlignment = System.Drawing.StringAlignment.Center
        PrintOptions1.FooterColor = System.Drawing.Color.Black
        PrintOptions1.FooterFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        PrintOptions1.FooterFormat = StringFormat1
        PrintOptions1.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        PrintOptions1.FooterSpacing = 0!
        PrintOptions1.HeaderBackColor = System.Drawing.Color.LightGray
        PrintOptions1.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        PrintOptions1.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        PrintOptions1.HeaderColorCustom = false
        PrintOptions1.HeaderForeColor = System.Drawing.Color.Maroon
        PrintOptions1.KeepRowsTogether = true
        PrintOptions1.Owner = Nothing
        PrintOptions1.PageNumberAlignment = System.Drawing.StringAlignment.Far
        PrintOptions1.PageNumberColor = System.Drawing.Color.Black
        PrintOptions1.PageNumberFont = New System.Drawing.Font("Tahoma", 8!)
        StringFormat2.Alignment = System.Drawing.StringAlignment.Far
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        PrintOptions1.PageNumberFormat = StringFormat2
        PrintOptions1.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        PrintOptions1.PageNumberInHeader = false
        PrintOptions1.PageNumberOnSeparateLine = false
        PrintOptions1.PageNumbers = true
        PrintOptions1.PageSeparator = " of "
        PrintOptions1.PageText = "Page "
        PrintOptions1.PartText = " - Part "
        PrintOptions1.PorportionalColumns = false
        PrintOptions1.PreviewDialog = Nothing
        PrintOptions1.PreviewDialogIcon = Nothing
        PrintOptions1.PreviewPages = HisabSys.ePreviewPages.OnePage
        PrintOptions1.PreviewZoom = HisabSys.ePreviewZoom.z100
        PrintOptions1.PrintColumnHeaders = Nothing
        PrintOptions1.PrinterName = Nothing
        PrintOptions1.PrintFooter = true
        PrintOptions1.PrintHeader = true
        PrintOptions1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        PrintOptions1.PrintPreviewZoom = 1R
        PrintOptions1.PrintRowHeaders = false
        PrintOptions1.PrintSummary = false
        PrintOptions1.RowHeaderCellDefaultText = vbTab
        PrintOptions1.RowHeaderCellStyle = Nothing
        PrintOptions1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        PrintOptions1.ShowTotalPageNumber = false
        PrintOptions1.SkipColumns = ""
        PrintOptions1.SubTitle = Nothing
        PrintOptions1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        PrintOptions1.SubTitleColor = System.Drawing.Color.Black
        PrintOptions1.SubTitleFont = New System.Drawing.Font("Tahoma", 12!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        PrintOptions1.SubTitleFormat = StringFormat3
        PrintOptions1.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        PrintOptions1.SubTitleSpacing = 0!
        PrintOptions1.SummryPanel = Nothing
        PrintOptions1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        PrintOptions1.Title = Nothing
        PrintOptions1.TitleAlignment = System.Drawing.StringAlignment.Center
        PrintOptions1.TitleColor = System.Drawing.Color.Black
        PrintOptions1.TitleFont = New System.Drawing.Font("Tahoma", 18!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        PrintOptions1.TitleFormat = StringFormat4
        PrintOptions1.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip),System.Drawing.StringFormatFlags)
        PrintOptions1.TitleSpacing = 0!
        Me.DataGridView1.PrintOptions = PrintOptions1
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersWidth = 41
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(873, 137)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 27
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'CashbookPaymentNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0,Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0,Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0,Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0,Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0,Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(905, 427)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.CButton1)
        Me.Controls.Add(Me.btnBillWise)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.btnAccountList)
        Me.Controls.Add(Me.btnLedger)
        Me.Controls.Add(Me.cboDrAc)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.lblCrAccAmt)
        Me.Controls.Add(Me.lblDrAccAmt)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNarration)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDrAmt)
        Me.Controls.Add(Me.cboCrAc)
        Me.Controls.Add(Me.txtVouNum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"),System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"),System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"),System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"),System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "CashbookPaymentNew"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Payment by Cash / Bank"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboCrAc, 0)
        Me.Controls.SetChildIndex(Me.txtDrAmt, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.lblDrAccAmt, 0)
        Me.Controls.SetChildIndex(Me.lblCrAccAmt, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.cboDrAc, 0)
        Me.Controls.SetChildIndex(Me.btnLedger, 0)
        Me.Controls.SetChildIndex(Me.btnAccountList, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Controls.SetChildIndex(Me.btnBillWise, 0)
        Me.Controls.SetChildIndex(Me.CButton1, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Panel1.ResumeLayout(false)
        CType(Me.DataGridView1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents lblDrAccAmt As System.Windows.Forms.Label
    Friend WithEvents lblCrAccAmt As System.Windows.Forms.Label
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents cboDrAc As HisabSys.Controls.CboBox
    Friend WithEvents btnAccountList As HisabSys.Controls.CButton
    Friend WithEvents btnLedger As HisabSys.Controls.CButton
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents btnBillWise As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
End Class
End Namespace
