Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JournalEntry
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
        Dim cBlendItems1 As HisabSys.cBlendItems = New HisabSys.cBlendItems()
        Dim cFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JournalEntry))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.cboDrAc = New HisabSys.Controls.CboBox()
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
        Me.txtIdentifier = New HisabSys.Controls.TxtBox()
        Me.txtIdentifier1 = New HisabSys.Controls.TxtBox()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.GrpBox1 = New HisabSys.Controls.GrpBox()
        Me.RadioButtonCr = New HisabSys.Controls.RadioButton()
        Me.RadioButtonDr = New HisabSys.Controls.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.GrpBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 24)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 24)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Voucher Number"
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtVouNum.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtVouNum.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtVouNum.EntryTimeCasing = HisabSys.eEntryCaseMask.Normal
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(182, 46)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(227, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 1
        '
        'cboDrAc
        '
        Me.cboDrAc.DataFillProperty.Sql = Nothing
        Me.cboDrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDrAc.EntryValidity.Required = True
        Me.cboDrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDrAc.IntegralHeight = False
        Me.cboDrAc.IsChangedByDesigner = True
        Me.cboDrAc.Location = New System.Drawing.Point(182, 83)
        Me.cboDrAc.Name = "cboDrAc"
        Me.cboDrAc.Size = New System.Drawing.Size(711, 30)
        Me.cboDrAc.TabIndex = 2
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDrAmt.Calculator.SupportOn = True
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.Required = True
        Me.txtDrAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDrAmt.IsChangedByDesigner = True
        Me.txtDrAmt.Location = New System.Drawing.Point(182, 162)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.Size = New System.Drawing.Size(225, 29)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 3
        Me.txtDrAmt.Text = "0.00"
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
        Me.cboCrAc.Location = New System.Drawing.Point(182, 205)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.Size = New System.Drawing.Size(711, 30)
        Me.cboCrAc.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 24)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Dr Account Head"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 167)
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
        Me.Panel1.Location = New System.Drawing.Point(352, 321)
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
        Me.btnEdit.TabIndex = 3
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
        Me.btnAdd.TabIndex = 2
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
        Me.btnPrint.TabIndex = 1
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
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(182, 280)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(474, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 285)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Narration"
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.dtJournalDt
        Me.oAEM1.FocusForEdit = Me.dtJournalDt
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtJournalDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(182, 7)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.ShowErrorIcon = False
        Me.dtJournalDt.Size = New System.Drawing.Size(98, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 0
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.TextSelectFull = True
        Me.dtJournalDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtJournalDt.Value = "null"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 211)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 24)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Cr Account Head"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(10, 324)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 7
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'lblDrAccAmt
        '
        Me.lblDrAccAmt.AutoSize = True
        Me.lblDrAccAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblDrAccAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrAccAmt.Location = New System.Drawing.Point(673, 123)
        Me.lblDrAccAmt.Name = "lblDrAccAmt"
        Me.lblDrAccAmt.Size = New System.Drawing.Size(34, 24)
        Me.lblDrAccAmt.TabIndex = 14
        Me.lblDrAccAmt.Text = "Dr."
        '
        'lblCrAccAmt
        '
        Me.lblCrAccAmt.AutoSize = True
        Me.lblCrAccAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblCrAccAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCrAccAmt.Location = New System.Drawing.Point(673, 243)
        Me.lblCrAccAmt.Name = "lblCrAccAmt"
        Me.lblCrAccAmt.Size = New System.Drawing.Size(34, 24)
        Me.lblCrAccAmt.TabIndex = 15
        Me.lblCrAccAmt.Text = "Cr."
        '
        'txtIdentifier
        '
        Me.txtIdentifier.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtIdentifier.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtIdentifier.Enabled = False
        Me.txtIdentifier.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtIdentifier.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtIdentifier.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtIdentifier.Location = New System.Drawing.Point(182, 241)
        Me.txtIdentifier.Name = "txtIdentifier"
        Me.txtIdentifier.Size = New System.Drawing.Size(474, 29)
        Me.txtIdentifier.StatusBarText.StatusBarText = Nothing
        Me.txtIdentifier.TabIndex = 17
        '
        'txtIdentifier1
        '
        Me.txtIdentifier1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtIdentifier1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtIdentifier1.Enabled = False
        Me.txtIdentifier1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtIdentifier1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtIdentifier1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtIdentifier1.Location = New System.Drawing.Point(182, 119)
        Me.txtIdentifier1.Name = "txtIdentifier1"
        Me.txtIdentifier1.Size = New System.Drawing.Size(474, 29)
        Me.txtIdentifier1.StatusBarText.StatusBarText = Nothing
        Me.txtIdentifier1.TabIndex = 18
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
        Me.btnFilter.Location = New System.Drawing.Point(757, 7)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(134, 53)
        Me.btnFilter.TabIndex = 19
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'GrpBox1
        '
        Me.GrpBox1.BackColor = System.Drawing.Color.Transparent
        Me.GrpBox1.BackColorOfGp = System.Drawing.Color.Empty
        Me.GrpBox1.Controls.Add(Me.RadioButtonCr)
        Me.GrpBox1.Controls.Add(Me.RadioButtonDr)
        Me.GrpBox1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.GrpBox1.GrpOptions.FillColor.FillColor = System.Drawing.Color.Empty
        Me.GrpBox1.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        cBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Gray, System.Drawing.Color.Black}
        cBlendItems1.iPoint = New Single() {0!, 0.5!, 1!}
        Me.GrpBox1.GrpOptions.FillColorDisabled.FillColorBlend = cBlendItems1
        Me.GrpBox1.GrpOptions.FillColorDisabled.FocalPoints = cFocalPoints1
        Me.GrpBox1.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.GrpBox1.Location = New System.Drawing.Point(607, 7)
        Me.GrpBox1.Name = "GrpBox1"
        Me.GrpBox1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.GrpBox1.Size = New System.Drawing.Size(124, 53)
        Me.GrpBox1.TabIndex = 20
        Me.GrpBox1.TabStop = False
        Me.GrpBox1.Text = "Account Head"
        '
        'RadioButtonCr
        '
        Me.RadioButtonCr.Location = New System.Drawing.Point(76, 19)
        Me.RadioButtonCr.Name = "RadioButtonCr"
        Me.RadioButtonCr.Size = New System.Drawing.Size(40, 24)
        Me.RadioButtonCr.TabIndex = 1
        Me.RadioButtonCr.TabStop = True
        Me.RadioButtonCr.Text = "Cr"
        Me.RadioButtonCr.UseVisualStyleBackColor = True
        '
        'RadioButtonDr
        '
        Me.RadioButtonDr.Location = New System.Drawing.Point(8, 19)
        Me.RadioButtonDr.Name = "RadioButtonDr"
        Me.RadioButtonDr.Size = New System.Drawing.Size(40, 24)
        Me.RadioButtonDr.TabIndex = 0
        Me.RadioButtonDr.TabStop = True
        Me.RadioButtonDr.Text = "Dr"
        Me.RadioButtonDr.UseVisualStyleBackColor = True
        '
        'JournalEntry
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
        Me.ClientSize = New System.Drawing.Size(905, 366)
        Me.Controls.Add(Me.GrpBox1)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.txtIdentifier1)
        Me.Controls.Add(Me.txtIdentifier)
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
        Me.Controls.Add(Me.cboDrAc)
        Me.Controls.Add(Me.txtVouNum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "JournalEntry"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Journal Entry"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboDrAc, 0)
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
        Me.Controls.SetChildIndex(Me.txtIdentifier, 0)
        Me.Controls.SetChildIndex(Me.txtIdentifier1, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Controls.SetChildIndex(Me.GrpBox1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.GrpBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents cboDrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents Label6 As Label
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label5 As Label
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents lblDrAccAmt As System.Windows.Forms.Label
    Friend WithEvents lblCrAccAmt As System.Windows.Forms.Label
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents txtIdentifier As HisabSys.Controls.TxtBox
    Friend WithEvents txtIdentifier1 As HisabSys.Controls.TxtBox
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Friend WithEvents GrpBox1 As HisabSys.Controls.GrpBox
    Friend WithEvents RadioButtonCr As HisabSys.Controls.RadioButton
    Friend WithEvents RadioButtonDr As HisabSys.Controls.RadioButton
End Class
End Namespace
