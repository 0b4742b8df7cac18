Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatchSearchDetails
    Inherits System.Windows.Forms.Form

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
        Me.TxtTaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtMyBatch = New HisabSys.Controls.TxtBox()
        Me.lblMyBatch = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtProductName = New HisabSys.Controls.TxtBox()
        Me.TxtExtraDiscount = New HisabSys.Controls.TxtBoxNum()
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.txtTDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.txtIDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.txtEDAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label24 = New HisabSys.Controls.LabelSp()
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.txtFree = New HisabSys.Controls.TxtBoxNum()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.Label32 = New HisabSys.Controls.LabelSp()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label30 = New HisabSys.Controls.LabelSp()
        Me.Label28 = New HisabSys.Controls.LabelSp()
        Me.Label29 = New HisabSys.Controls.LabelSp()
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.txtTotQty = New HisabSys.Controls.TxtBoxNum()
        Me.btnOpenBatchDetails = New HisabSys.Controls.CButton()
        Me.SuspendLayout()
        '
        'TxtTaxPercent
        '
        Me.TxtTaxPercent.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtTaxPercent.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtTaxPercent.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtTaxPercent.DisabledColors.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TxtTaxPercent.Enabled = False
        Me.TxtTaxPercent.EntryNumber.DecimalLength = 3
        Me.TxtTaxPercent.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.TxtTaxPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTaxPercent.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.TxtTaxPercent.Location = New System.Drawing.Point(590, 152)
        Me.TxtTaxPercent.Name = "TxtTaxPercent"
        Me.TxtTaxPercent.NextKey = HisabSys.eNextByTab.Single
        Me.TxtTaxPercent.Size = New System.Drawing.Size(103, 29)
        Me.TxtTaxPercent.StatusBarText.StatusBarText = Nothing
        Me.TxtTaxPercent.TabIndex = 50
        Me.TxtTaxPercent.Text = "0.000"
        '
        'txtMyBatch
        '
        Me.txtMyBatch.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMyBatch.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtMyBatch.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtMyBatch.Enabled = False
        Me.txtMyBatch.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtMyBatch.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtMyBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMyBatch.Location = New System.Drawing.Point(132, 186)
        Me.txtMyBatch.Name = "txtMyBatch"
        Me.txtMyBatch.Size = New System.Drawing.Size(122, 29)
        Me.txtMyBatch.StatusBarText.StatusBarText = Nothing
        Me.txtMyBatch.TabIndex = 51
        Me.txtMyBatch.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'lblMyBatch
        '
        Me.lblMyBatch.AutoSize = True
        Me.lblMyBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMyBatch.Location = New System.Drawing.Point(13, 191)
        Me.lblMyBatch.Name = "lblMyBatch"
        Me.lblMyBatch.Size = New System.Drawing.Size(78, 18)
        Me.lblMyBatch.TabIndex = 58
        Me.lblMyBatch.Text = "My Batch"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(486, 155)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 18)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Tax Percent"
        '
        'txtProductName
        '
        Me.txtProductName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtProductName.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtProductName.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtProductName.Enabled = False
        Me.txtProductName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtProductName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductName.Location = New System.Drawing.Point(12, 12)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(469, 29)
        Me.txtProductName.StatusBarText.StatusBarText = Nothing
        Me.txtProductName.TabIndex = 38
        '
        'TxtExtraDiscount
        '
        Me.TxtExtraDiscount.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtExtraDiscount.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtExtraDiscount.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtExtraDiscount.Enabled = False
        Me.TxtExtraDiscount.EntryNumber.DecimalLength = 3
        Me.TxtExtraDiscount.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.TxtExtraDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExtraDiscount.Location = New System.Drawing.Point(590, 118)
        Me.TxtExtraDiscount.Name = "TxtExtraDiscount"
        Me.TxtExtraDiscount.NextKey = HisabSys.eNextByTab.Single
        Me.TxtExtraDiscount.Size = New System.Drawing.Size(103, 29)
        Me.TxtExtraDiscount.StatusBarText.StatusBarText = Nothing
        Me.TxtExtraDiscount.TabIndex = 46
        Me.TxtExtraDiscount.Text = "0.000"
        Me.TxtExtraDiscount.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.TxtExtraDiscount.VfpLike = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(488, 123)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 18)
        Me.Label13.TabIndex = 66
        Me.Label13.Text = "Extra Disc."
        '
        'txtTDiscPer
        '
        Me.txtTDiscPer.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTDiscPer.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtTDiscPer.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtTDiscPer.Enabled = False
        Me.txtTDiscPer.EntryNumber.DecimalLength = 3
        Me.txtTDiscPer.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtTDiscPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTDiscPer.Location = New System.Drawing.Point(367, 118)
        Me.txtTDiscPer.Name = "txtTDiscPer"
        Me.txtTDiscPer.NextKey = HisabSys.eNextByTab.Single
        Me.txtTDiscPer.Size = New System.Drawing.Size(115, 29)
        Me.txtTDiscPer.StatusBarText.StatusBarText = Nothing
        Me.txtTDiscPer.TabIndex = 45
        Me.txtTDiscPer.Text = "0.000"
        Me.txtTDiscPer.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtTDiscPer.VfpLike = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(260, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 18)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "T. Disc (%)"
        '
        'txtIDiscPer
        '
        Me.txtIDiscPer.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtIDiscPer.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtIDiscPer.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtIDiscPer.Enabled = False
        Me.txtIDiscPer.EntryNumber.DecimalLength = 3
        Me.txtIDiscPer.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtIDiscPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIDiscPer.Location = New System.Drawing.Point(132, 118)
        Me.txtIDiscPer.Name = "txtIDiscPer"
        Me.txtIDiscPer.NextKey = HisabSys.eNextByTab.Single
        Me.txtIDiscPer.Size = New System.Drawing.Size(122, 29)
        Me.txtIDiscPer.StatusBarText.StatusBarText = Nothing
        Me.txtIDiscPer.TabIndex = 44
        Me.txtIDiscPer.Text = "0.000"
        Me.txtIDiscPer.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtIDiscPer.VfpLike = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 18)
        Me.Label10.TabIndex = 56
        Me.Label10.Text = "I. Disc (%)"
        '
        'txtEDAmt
        '
        Me.txtEDAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtEDAmt.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtEDAmt.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtEDAmt.Enabled = False
        Me.txtEDAmt.EntryNumber.DecimalLength = 2
        Me.txtEDAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtEDAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEDAmt.IsChangedByDesigner = True
        Me.txtEDAmt.Location = New System.Drawing.Point(366, 152)
        Me.txtEDAmt.Name = "txtEDAmt"
        Me.txtEDAmt.NextKey = HisabSys.eNextByTab.Single
        Me.txtEDAmt.Size = New System.Drawing.Size(116, 29)
        Me.txtEDAmt.StatusBarText.StatusBarText = Nothing
        Me.txtEDAmt.TabIndex = 49
        Me.txtEDAmt.Text = "0.00"
        Me.txtEDAmt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtEDAmt.VfpLike = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(260, 157)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 18)
        Me.Label24.TabIndex = 63
        Me.Label24.Text = "ED Amt"
        '
        'dtExpDt
        '
        Me.dtExpDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtExpDt.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.dtExpDt.CenturyBySystem = False
        Me.dtExpDt.DefaultValue = New Date(2015, 4, 9, 0, 0, 0, 0)
        Me.dtExpDt.Enabled = False
        Me.dtExpDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtExpDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtExpDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtExpDt.IsChangedByDesigner = True
        Me.dtExpDt.Location = New System.Drawing.Point(413, 186)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(69, 29)
        Me.dtExpDt.StatusBarText.StatusBarText = Nothing
        Me.dtExpDt.TabIndex = 52
        Me.dtExpDt.Text = "__/__"
        Me.dtExpDt.TextSelectFull = True
        Me.dtExpDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtExpDt.Value = "null"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(321, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 18)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "Free"
        '
        'txtFree
        '
        Me.txtFree.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtFree.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtFree.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtFree.Enabled = False
        Me.txtFree.EntryNumber.DecimalLength = 1
        Me.txtFree.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtFree.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFree.IsChangedByDesigner = True
        Me.txtFree.Location = New System.Drawing.Point(366, 85)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.NextKey = HisabSys.eNextByTab.Single
        Me.txtFree.Size = New System.Drawing.Size(116, 29)
        Me.txtFree.StatusBarText.StatusBarText = Nothing
        Me.txtFree.TabIndex = 42
        Me.txtFree.Text = "0.0"
        Me.txtFree.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtFree.VfpLike = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(488, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 18)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "Total"
        '
        'txtQty
        '
        Me.txtQty.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtQty.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtQty.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtQty.Enabled = False
        Me.txtQty.EntryNumber.DecimalLength = 1
        Me.txtQty.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQty.IsChangedByDesigner = True
        Me.txtQty.Location = New System.Drawing.Point(132, 85)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.NextKey = HisabSys.eNextByTab.Single
        Me.txtQty.Size = New System.Drawing.Size(122, 29)
        Me.txtQty.StatusBarText.StatusBarText = Nothing
        Me.txtQty.TabIndex = 41
        Me.txtQty.Text = "0.0"
        Me.txtQty.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtQty.VfpLike = True
        '
        'txtMrpAll
        '
        Me.txtMrpAll.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMrpAll.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtMrpAll.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtMrpAll.Enabled = False
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtMrpAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMrpAll.IsChangedByDesigner = True
        Me.txtMrpAll.Location = New System.Drawing.Point(590, 47)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(102, 29)
        Me.txtMrpAll.StatusBarText.StatusBarText = Nothing
        Me.txtMrpAll.TabIndex = 40
        Me.txtMrpAll.Text = "0.00"
        Me.txtMrpAll.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtMrpAll.VfpLike = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(491, 52)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 18)
        Me.Label32.TabIndex = 59
        Me.Label32.Text = "MRP (All)"
        '
        'txtBillRate
        '
        Me.txtBillRate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBillRate.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtBillRate.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBillRate.Enabled = False
        Me.txtBillRate.EntryNumber.DecimalLength = 2
        Me.txtBillRate.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtBillRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillRate.IsChangedByDesigner = True
        Me.txtBillRate.Location = New System.Drawing.Point(132, 152)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.NextKey = HisabSys.eNextByTab.Single
        Me.txtBillRate.Size = New System.Drawing.Size(123, 29)
        Me.txtBillRate.StatusBarText.StatusBarText = Nothing
        Me.txtBillRate.TabIndex = 47
        Me.txtBillRate.Text = "0.00"
        Me.txtBillRate.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtBillRate.VfpLike = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 157)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 18)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "Bill Rate"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(14, 54)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(109, 18)
        Me.Label30.TabIndex = 54
        Me.Label30.Text = "Batch / Serial"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(324, 190)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(41, 18)
        Me.Label28.TabIndex = 64
        Me.Label28.Text = "Exp."
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(13, 90)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(70, 18)
        Me.Label29.TabIndex = 55
        Me.Label29.Text = "Quantity"
        '
        'txtBatch
        '
        Me.txtBatch.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBatch.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtBatch.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtBatch.Enabled = False
        Me.txtBatch.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBatch.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatch.Location = New System.Drawing.Point(133, 47)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(348, 29)
        Me.txtBatch.StatusBarText.StatusBarText = Nothing
        Me.txtBatch.TabIndex = 39
        Me.txtBatch.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'txtTotQty
        '
        Me.txtTotQty.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTotQty.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtTotQty.DisabledColors.BackColor = System.Drawing.Color.White
        Me.txtTotQty.Enabled = False
        Me.txtTotQty.EntryNumber.DecimalLength = 1
        Me.txtTotQty.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtTotQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotQty.IsChangedByDesigner = True
        Me.txtTotQty.Location = New System.Drawing.Point(590, 85)
        Me.txtTotQty.Name = "txtTotQty"
        Me.txtTotQty.NextKey = HisabSys.eNextByTab.Single
        Me.txtTotQty.Size = New System.Drawing.Size(102, 29)
        Me.txtTotQty.StatusBarText.StatusBarText = Nothing
        Me.txtTotQty.TabIndex = 43
        Me.txtTotQty.Text = "0.0"
        Me.txtTotQty.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtTotQty.VfpLike = True
        '
        'btnOpenBatchDetails
        '
        Me.btnOpenBatchDetails.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnOpenBatchDetails.Border.Color = System.Drawing.Color.DimGray
        Me.btnOpenBatchDetails.Border.ModeOn = True
        Me.btnOpenBatchDetails.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnOpenBatchDetails.FillColor.FillType = HisabSys.eFillType.None
        Me.btnOpenBatchDetails.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnOpenBatchDetails.ForeColor = System.Drawing.Color.White
        Me.btnOpenBatchDetails.ImageIndex = 0
        Me.btnOpenBatchDetails.IsClicked = False
        Me.btnOpenBatchDetails.Location = New System.Drawing.Point(541, 6)
        Me.btnOpenBatchDetails.Name = "btnOpenBatchDetails"
        Me.btnOpenBatchDetails.Size = New System.Drawing.Size(151, 35)
        Me.btnOpenBatchDetails.TabIndex = 67
        Me.btnOpenBatchDetails.Text = "Open Entry Screen"
        Me.btnOpenBatchDetails.UseVisualStyleBackColor = True
        Me.btnOpenBatchDetails.Visible = False
        '
        'BatchSearchDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Pink
        Me.ClientSize = New System.Drawing.Size(704, 225)
        Me.Controls.Add(Me.btnOpenBatchDetails)
        Me.Controls.Add(Me.TxtTaxPercent)
        Me.Controls.Add(Me.txtMyBatch)
        Me.Controls.Add(Me.lblMyBatch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.TxtExtraDiscount)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtTDiscPer)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtIDiscPer)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtEDAmt)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.txtTotQty)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BatchSearchDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BatchSearchDetails"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents lblMyBatch As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtEDAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label24 As HisabSys.Controls.LabelSp
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label32 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents btnOpenBatchDetails As HisabSys.Controls.CButton
End Class
End Namespace
