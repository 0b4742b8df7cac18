Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StockTransfer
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel2 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter2 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat14 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat15 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat16 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat17 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StockTransfer))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.cboTransferTo = New HisabSys.Controls.CboBox()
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
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.cboTransferFrom = New HisabSys.Controls.CboBox()
        Me.btnOpenDetails = New HisabSys.Controls.xButton()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.cboRoute = New HisabSys.Controls.CboBox()
        Me.lbltransferBy = New HisabSys.Controls.LabelSp()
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
        Me.dtJournalDt.Location = New System.Drawing.Point(424, 5)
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
        Me.txtVouNum.EntryTimeCasing = HisabSys.eEntryCaseMask.LowerCaseOnly
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(173, 4)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(137, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 0
        Me.txtVouNum.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 341)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Narration"
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(97, 340)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(969, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 5
        '
        'cboTransferTo
        '
        Me.cboTransferTo.DataFillProperty.Sql = Nothing
        Me.cboTransferTo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTransferTo.EntryValidity.Required = True
        Me.cboTransferTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTransferTo.IntegralHeight = False
        Me.cboTransferTo.IsChangedByDesigner = True
        Me.cboTransferTo.Location = New System.Drawing.Point(173, 38)
        Me.cboTransferTo.Name = "cboTransferTo"
        Me.cboTransferTo.Size = New System.Drawing.Size(349, 30)
        Me.cboTransferTo.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 24)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Voucher Number"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(322, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 24)
        Me.Label1.TabIndex = 18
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
        Me.Panel1.Location = New System.Drawing.Point(528, 380)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 6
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
        Me.lblVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.Location = New System.Drawing.Point(8, 41)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(114, 25)
        Me.lblVendor.TabIndex = 20
        Me.lblVendor.Text = "Transfer To"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(613, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 24)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Transfer From"
        '
        'cboTransferFrom
        '
        Me.cboTransferFrom.DataFillProperty.Sql = Nothing
        Me.cboTransferFrom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTransferFrom.EntryValidity.Required = True
        Me.cboTransferFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTransferFrom.IntegralHeight = False
        Me.cboTransferFrom.IsChangedByDesigner = True
        Me.cboTransferFrom.Location = New System.Drawing.Point(769, 38)
        Me.cboTransferFrom.MaxDropDownItems = 3
        Me.cboTransferFrom.Name = "cboTransferFrom"
        Me.cboTransferFrom.Size = New System.Drawing.Size(298, 30)
        Me.cboTransferFrom.TabIndex = 4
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
        Me.btnOpenDetails.Location = New System.Drawing.Point(369, 382)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(111, 35)
        Me.btnOpenDetails.TabIndex = 7
        Me.btnOpenDetails.Text = "&Open Details"
        Me.btnOpenDetails.TextShadow = System.Drawing.Color.Blue
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(9, 384)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 8
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowOn = True
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.ApplyCustom = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColHeades.DefaultCellStyle = DataGridViewCellStyle8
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
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.ColumnHeadersHeight = 23
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel2.BooleanFieldToFullRow = False
        ToExcel2.PromptForCompletion = True
        ToExcel2.PromptForSaveFile = False
        ToExcel2.SubTitle = ""
        ToExcel2.Title = ""
        ToExcel2.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel2
        Me.DataGridView1.Location = New System.Drawing.Point(9, 78)
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter2.DocName = Nothing
        DGVPrinter2.Footer = Nothing
        DGVPrinter2.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.FooterColor = System.Drawing.Color.Black
        DGVPrinter2.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat14.Alignment = System.Drawing.StringAlignment.Center
        StringFormat14.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat14.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat14.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat14.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.FooterFormat = StringFormat14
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
        StringFormat15.Alignment = System.Drawing.StringAlignment.Far
        StringFormat15.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat15.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat15.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat15.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.PageNumberFormat = StringFormat15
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
        DGVPrinter2.PrintRowHeaders = False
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
        StringFormat16.Alignment = System.Drawing.StringAlignment.Center
        StringFormat16.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat16.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat16.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat16.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.SubTitleFormat = StringFormat16
        DGVPrinter2.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.SubTitleSpacing = 0.0!
        DGVPrinter2.SummryPanel = Nothing
        DGVPrinter2.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
        DGVPrinter2.Title = Nothing
        DGVPrinter2.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.TitleColor = System.Drawing.Color.Black
        DGVPrinter2.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat17.Alignment = System.Drawing.StringAlignment.Center
        StringFormat17.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat17.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat17.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat17.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.TitleFormat = StringFormat17
        DGVPrinter2.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.TitleSpacing = 0.0!
        Me.DataGridView1.PrintOptions = DGVPrinter2
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView1.RowHeadersWidth = 40
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowHeades.HeadersWidth = 40
        Me.DataGridView1.RowHeades.RowNumbersOn = True
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(1057, 256)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 33
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'cboRoute
        '
        Me.cboRoute.DataFillProperty.Sql = Nothing
        Me.cboRoute.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboRoute.EntryValidity.Required = True
        Me.cboRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRoute.IntegralHeight = False
        Me.cboRoute.IsChangedByDesigner = True
        Me.cboRoute.Location = New System.Drawing.Point(769, 4)
        Me.cboRoute.Name = "cboRoute"
        Me.cboRoute.Size = New System.Drawing.Size(297, 30)
        Me.cboRoute.TabIndex = 2
        '
        'lbltransferBy
        '
        Me.lbltransferBy.AutoSize = True
        Me.lbltransferBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltransferBy.Location = New System.Drawing.Point(614, 7)
        Me.lbltransferBy.Name = "lbltransferBy"
        Me.lbltransferBy.Size = New System.Drawing.Size(105, 24)
        Me.lbltransferBy.TabIndex = 19
        Me.lbltransferBy.Text = "Transfer By"
        '
        'StockTransfer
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
        Me.ClientSize = New System.Drawing.Size(1072, 425)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.cboRoute)
        Me.Controls.Add(Me.lbltransferBy)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnOpenDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNarration)
        Me.Controls.Add(Me.cboTransferFrom)
        Me.Controls.Add(Me.cboTransferTo)
        Me.Controls.Add(Me.Label4)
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
        Me.Name = "StockTransfer"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stock Transfer or Bin Taging"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblVendor, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.cboTransferTo, 0)
        Me.Controls.SetChildIndex(Me.cboTransferFrom, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.btnOpenDetails, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.lbltransferBy, 0)
        Me.Controls.SetChildIndex(Me.cboRoute, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents cboTransferTo As HisabSys.Controls.CboBox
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
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents cboTransferFrom As HisabSys.Controls.CboBox
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents cboRoute As HisabSys.Controls.CboBox
    Friend WithEvents lbltransferBy As HisabSys.Controls.LabelSp
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
End Class
End Namespace
