Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPurchaseReturn
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel1 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter2 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat5 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat6 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat7 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPurchaseReturn))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.txtDrAmt = New HisabSys.Controls.TxtBoxNum()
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
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.txtRoundOffAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.txtLessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtAddDescription = New HisabSys.Controls.TxtBox()
        Me.txtLessDescription = New HisabSys.Controls.TxtBox()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtGrossPurchase = New HisabSys.Controls.TxtBoxNum()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdDocuments = New HisabSys.Controls.CButton()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.txtVAT = New HisabSys.Controls.TxtBoxNum()
        Me.lblFinalised = New HisabSys.Controls.LabelSp()
        Me.cboMemo = New HisabSys.Controls.CboBox()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCess = New HisabSys.Controls.TxtBoxNum()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dtJournalDt.Location = New System.Drawing.Point(691, 9)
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
        Me.txtVouNum.Location = New System.Drawing.Point(130, 9)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(422, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 0
        Me.txtVouNum.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 404)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Narration"
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(8, 437)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(699, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 12
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.ShowErrorIcon = False
        Me.txtDrAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDrAmt.Location = New System.Drawing.Point(938, 8)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtDrAmt.Size = New System.Drawing.Size(127, 29)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 4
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
        Me.cboCrAc.NextKey = HisabSys.eNextByTab.Double
        Me.cboCrAc.Size = New System.Drawing.Size(422, 30)
        Me.cboCrAc.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 24)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Bill Number"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(565, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 24)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Return Date"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Location = New System.Drawing.Point(528, 475)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 13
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
        Me.lblVendor.Location = New System.Drawing.Point(8, 50)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(79, 24)
        Me.lblVendor.TabIndex = 20
        Me.lblVendor.Text = "Vendor"
        '
        'btnOpenDetails
        '
        Me.btnOpenDetails.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnOpenDetails.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnOpenDetails.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnOpenDetails.Corners.All = CType(6S, Short)
        Me.btnOpenDetails.Corners.LowerLeft = CType(6S, Short)
        Me.btnOpenDetails.Corners.LowerRight = CType(6S, Short)
        Me.btnOpenDetails.Corners.UpperLeft = CType(6S, Short)
        Me.btnOpenDetails.Corners.UpperRight = CType(6S, Short)
        Me.btnOpenDetails.FillColor.FillColor = System.Drawing.Color.Red
        Me.btnOpenDetails.FillColor.FillColorA = System.Drawing.Color.Gold
        Me.btnOpenDetails.FillColor.FillColorB = System.Drawing.Color.Yellow
        Me.btnOpenDetails.FillColor.FillColorC = System.Drawing.Color.OrangeRed
        Me.btnOpenDetails.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnOpenDetails.ForeColor = System.Drawing.Color.White
        Me.btnOpenDetails.Location = New System.Drawing.Point(427, 479)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(95, 33)
        Me.btnOpenDetails.TabIndex = 14
        Me.btnOpenDetails.Text = "&Open Details"
        Me.btnOpenDetails.TextShadow = System.Drawing.Color.Blue
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(9, 479)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 16
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(799, 11)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(137, 24)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Return Amount"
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
        ToExcel1.BooleanFieldToFullRow = False
        ToExcel1.PromptForCompletion = True
        ToExcel1.PromptForSaveFile = False
        ToExcel1.SubTitle = ""
        ToExcel1.Title = ""
        ToExcel1.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel1
        Me.DataGridView1.Location = New System.Drawing.Point(8, 80)
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter2.DocName = Nothing
        DGVPrinter2.Footer = Nothing
        DGVPrinter2.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.FooterColor = System.Drawing.Color.Black
        DGVPrinter2.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.FooterFormat = StringFormat4
        DGVPrinter2.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.FooterSpacing = 0.0!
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
        StringFormat5.Alignment = System.Drawing.StringAlignment.Far
        StringFormat5.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat5.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat5.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat5.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.PageNumberFormat = StringFormat5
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
        DGVPrinter2.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter2.PrintColumnHeaders = Nothing
        DGVPrinter2.PrinterName = Nothing
        DGVPrinter2.PrintFooter = True
        DGVPrinter2.PrintHeader = True
        DGVPrinter2.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter2.PrintPreviewZoom = 1.0R
        DGVPrinter2.PrintRowHeaders = New Boolean?(False)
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
        StringFormat6.Alignment = System.Drawing.StringAlignment.Center
        StringFormat6.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat6.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat6.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat6.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.SubTitleFormat = StringFormat6
        DGVPrinter2.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.SubTitleSpacing = 0.0!
        DGVPrinter2.SummryPanel = Nothing
        DGVPrinter2.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter2.Title = Nothing
        DGVPrinter2.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.TitleColor = System.Drawing.Color.Black
        DGVPrinter2.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat7.Alignment = System.Drawing.StringAlignment.Center
        StringFormat7.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat7.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat7.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat7.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.TitleFormat = StringFormat7
        DGVPrinter2.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.TitleSpacing = 0.0!
        Me.DataGridView1.PrintOptions = DGVPrinter2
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
        Me.DataGridView1.Size = New System.Drawing.Size(1057, 247)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 22
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'txtRoundOffAmt
        '
        Me.txtRoundOffAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRoundOffAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtRoundOffAmt.Calculator.SupportOn = True
        Me.txtRoundOffAmt.EntryNumber.DecimalLength = 2
        Me.txtRoundOffAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtRoundOffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtRoundOffAmt.Location = New System.Drawing.Point(932, 402)
        Me.txtRoundOffAmt.Name = "txtRoundOffAmt"
        Me.txtRoundOffAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtRoundOffAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtRoundOffAmt.StatusBarText.StatusBarText = Nothing
        Me.txtRoundOffAmt.TabIndex = 10
        Me.txtRoundOffAmt.Text = "0.00"
        Me.txtRoundOffAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtRoundOffAmt.VfpLike = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(731, 407)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 24)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Rounded Off"
        '
        'txtLessAmt
        '
        Me.txtLessAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtLessAmt.Calculator.SupportOn = True
        Me.txtLessAmt.EntryNumber.DecimalLength = 2
        Me.txtLessAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtLessAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessAmt.Location = New System.Drawing.Point(932, 367)
        Me.txtLessAmt.Name = "txtLessAmt"
        Me.txtLessAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtLessAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtLessAmt.StatusBarText.StatusBarText = Nothing
        Me.txtLessAmt.TabIndex = 9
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
        Me.txtAddAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtAddAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddAmt.Location = New System.Drawing.Point(932, 332)
        Me.txtAddAmt.Name = "txtAddAmt"
        Me.txtAddAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtAddAmt.Size = New System.Drawing.Size(135, 29)
        Me.txtAddAmt.StatusBarText.StatusBarText = Nothing
        Me.txtAddAmt.TabIndex = 7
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
        Me.txtAddDescription.Location = New System.Drawing.Point(598, 332)
        Me.txtAddDescription.Name = "txtAddDescription"
        Me.txtAddDescription.Size = New System.Drawing.Size(328, 29)
        Me.txtAddDescription.StatusBarText.StatusBarText = Nothing
        Me.txtAddDescription.TabIndex = 6
        '
        'txtLessDescription
        '
        Me.txtLessDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtLessDescription.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtLessDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtLessDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtLessDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtLessDescription.Location = New System.Drawing.Point(598, 367)
        Me.txtLessDescription.Name = "txtLessDescription"
        Me.txtLessDescription.Size = New System.Drawing.Size(328, 29)
        Me.txtLessDescription.StatusBarText.StatusBarText = Nothing
        Me.txtLessDescription.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(543, 370)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 24)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Less"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(543, 335)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 24)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Add"
        '
        'txtGrossPurchase
        '
        Me.txtGrossPurchase.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGrossPurchase.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtGrossPurchase.EntryNumber.DecimalLength = 2
        Me.txtGrossPurchase.EntryValidity.ShowErrorIcon = False
        Me.txtGrossPurchase.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtGrossPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtGrossPurchase.Location = New System.Drawing.Point(932, 435)
        Me.txtGrossPurchase.Name = "txtGrossPurchase"
        Me.txtGrossPurchase.NextKey = HisabSys.eNextByTab.Single
        Me.txtGrossPurchase.Size = New System.Drawing.Size(135, 29)
        Me.txtGrossPurchase.StatusBarText.StatusBarText = Nothing
        Me.txtGrossPurchase.TabIndex = 11
        Me.txtGrossPurchase.Text = "0.00"
        Me.txtGrossPurchase.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtGrossPurchase.VfpLike = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(753, 438)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(171, 24)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Net Return Amount"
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
        Me.cmdDocuments.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.cmdDocuments.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cmdDocuments.ForeColor = System.Drawing.Color.Black
        Me.cmdDocuments.ImageIndex = 0
        Me.cmdDocuments.IsClicked = False
        Me.cmdDocuments.Location = New System.Drawing.Point(324, 479)
        Me.cmdDocuments.Name = "cmdDocuments"
        Me.cmdDocuments.Size = New System.Drawing.Size(97, 33)
        Me.cmdDocuments.TabIndex = 15
        Me.cmdDocuments.Text = "Documents"
        Me.cmdDocuments.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(799, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 24)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "TAX"
        '
        'txtVAT
        '
        Me.txtVAT.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVAT.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtVAT.EntryNumber.DecimalLength = 2
        Me.txtVAT.EntryValidity.ShowErrorIcon = False
        Me.txtVAT.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtVAT.Location = New System.Drawing.Point(938, 44)
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.NextKey = HisabSys.eNextByTab.Single
        Me.txtVAT.Size = New System.Drawing.Size(127, 29)
        Me.txtVAT.StatusBarText.StatusBarText = Nothing
        Me.txtVAT.TabIndex = 5
        Me.txtVAT.Text = "0.00"
        Me.txtVAT.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtVAT.VfpLike = True
        '
        'lblFinalised
        '
        Me.lblFinalised.AutoSize = True
        Me.lblFinalised.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinalised.ForeColor = System.Drawing.Color.DeepPink
        Me.lblFinalised.Location = New System.Drawing.Point(565, 48)
        Me.lblFinalised.Name = "lblFinalised"
        Me.lblFinalised.Size = New System.Drawing.Size(86, 24)
        Me.lblFinalised.TabIndex = 21
        Me.lblFinalised.Text = "Finalised"
        '
        'cboMemo
        '
        Me.cboMemo.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboMemo.DataFillProperty.Sql = Nothing
        Me.cboMemo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboMemo.EntryValidity.Required = True
        Me.cboMemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMemo.IntegralHeight = False
        Me.cboMemo.IsChangedByDesigner = True
        Me.cboMemo.Items.AddRange(New Object() {"Yes", "No"})
        Me.cboMemo.Location = New System.Drawing.Point(692, 43)
        Me.cboMemo.Name = "cboMemo"
        Me.cboMemo.Size = New System.Drawing.Size(100, 30)
        Me.cboMemo.TabIndex = 3
        '
        'btnFilter
        '
        Me.btnFilter.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFilter.Border.Color = System.Drawing.Color.DimGray
        Me.btnFilter.Border.ModeOn = True
        Me.btnFilter.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFilter.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFilter.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFilter.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFilter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilter.ForeColor = System.Drawing.Color.Black
        Me.btnFilter.ImageIndex = 0
        Me.btnFilter.IsClicked = False
        Me.btnFilter.Location = New System.Drawing.Point(8, 331)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(162, 35)
        Me.btnFilter.TabIndex = 29
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(543, 405)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 24)
        Me.Label9.TabIndex = 108
        Me.Label9.Text = "Cess"
        '
        'txtCess
        '
        Me.txtCess.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCess.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtCess.EntryNumber.DecimalLength = 2
        Me.txtCess.EntryValidity.ShowErrorIcon = False
        Me.txtCess.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCess.Location = New System.Drawing.Point(598, 402)
        Me.txtCess.Name = "txtCess"
        Me.txtCess.NextKey = HisabSys.eNextByTab.Single
        Me.txtCess.Size = New System.Drawing.Size(109, 29)
        Me.txtCess.StatusBarText.StatusBarText = Nothing
        Me.txtCess.TabIndex = 107
        Me.txtCess.Text = "0.00"
        Me.txtCess.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtCess.VfpLike = True
        '
        'frmPurchaseReturn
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
        Me.ClientSize = New System.Drawing.Size(1072, 517)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtCess)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.lblFinalised)
        Me.Controls.Add(Me.cboMemo)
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
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPurchaseReturn"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GST Purchase Return"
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
        Me.Controls.SetChildIndex(Me.cboMemo, 0)
        Me.Controls.SetChildIndex(Me.lblFinalised, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Controls.SetChildIndex(Me.txtCess, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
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
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGrossPurchase As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdDocuments As HisabSys.Controls.CButton
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtVAT As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblFinalised As HisabSys.Controls.LabelSp
    Friend WithEvents cboMemo As HisabSys.Controls.CboBox
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCess As HisabSys.Controls.TxtBoxNum
End Class
End Namespace
