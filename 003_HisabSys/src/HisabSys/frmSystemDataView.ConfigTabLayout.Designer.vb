Namespace HisabSys
Partial Class frmSystemDataView
    Inherits oFormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel2 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter4 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSystemDataView))
        '
        'SupportFormClose
        '
        Me.SupportFormClose.BackColor = System.Drawing.Color.Transparent
        Me.SupportFormClose.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportFormClose.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SupportFormClose.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SupportFormClose.Enabled = False
        Me.SupportFormClose.Location = New System.Drawing.Point(8, 564)
        Me.SupportFormClose.Name = "SupportFormClose"
        Me.SupportFormClose.Size = New System.Drawing.Size(162, 20)
        Me.SupportFormClose.TabIndex = 166
        Me.SupportFormClose.Text = "FormClosePrompt"
        Me.SupportFormClose.TextForNormal = "FormClosePrompt"
        Me.SupportFormClose.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel7.Controls.Add(Me.LabelSp280)
        Me.Panel7.Controls.Add(Me.LabelSp279)
        Me.Panel7.Controls.Add(Me.LabelSp278)
        Me.Panel7.Controls.Add(Me.LabelSp277)
        Me.Panel7.Controls.Add(Me.LabelSp276)
        Me.Panel7.Controls.Add(Me.LabelSp274)
        Me.Panel7.Controls.Add(Me.LabelSp275)
        Me.Panel7.Controls.Add(Me.DataGridView1)
        Me.Panel7.Location = New System.Drawing.Point(319, 387)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(756, 166)
        Me.Panel7.TabIndex = 165
        '
        'LabelSp280
        '
        Me.LabelSp280.AutoSize = True
        Me.LabelSp280.Location = New System.Drawing.Point(19, 134)
        Me.LabelSp280.Name = "LabelSp280"
        Me.LabelSp280.Size = New System.Drawing.Size(37, 16)
        Me.LabelSp280.TabIndex = 285
        Me.LabelSp280.Text = "cLast"
        '
        'LabelSp279
        '
        Me.LabelSp279.AutoSize = True
        Me.LabelSp279.Location = New System.Drawing.Point(20, 109)
        Me.LabelSp279.Name = "LabelSp279"
        Me.LabelSp279.Size = New System.Drawing.Size(42, 16)
        Me.LabelSp279.TabIndex = 284
        Me.LabelSp279.Text = "cStart"
        '
        'LabelSp278
        '
        Me.LabelSp278.AutoSize = True
        Me.LabelSp278.BackColor = System.Drawing.Color.White
        Me.LabelSp278.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp278.Location = New System.Drawing.Point(127, 133)
        Me.LabelSp278.Name = "LabelSp278"
        Me.LabelSp278.Size = New System.Drawing.Size(76, 18)
        Me.LabelSp278.TabIndex = 283
        Me.LabelSp278.Text = "LabelSp278"
        '
        'LabelSp277
        '
        Me.LabelSp277.AutoSize = True
        Me.LabelSp277.BackColor = System.Drawing.Color.White
        Me.LabelSp277.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp277.Location = New System.Drawing.Point(127, 109)
        Me.LabelSp277.Name = "LabelSp277"
        Me.LabelSp277.Size = New System.Drawing.Size(76, 18)
        Me.LabelSp277.TabIndex = 282
        Me.LabelSp277.Text = "LabelSp277"
        '
        'LabelSp276
        '
        Me.LabelSp276.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp276.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp276.Location = New System.Drawing.Point(-2, 4)
        Me.LabelSp276.Name = "LabelSp276"
        Me.LabelSp276.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp276.TabIndex = 279
        Me.LabelSp276.Text = "Authentication.Permit"
        '
        'LabelSp274
        '
        Me.LabelSp274.BackColor = System.Drawing.Color.White
        Me.LabelSp274.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp274.Location = New System.Drawing.Point(127, 24)
        Me.LabelSp274.Name = "LabelSp274"
        Me.LabelSp274.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp274.TabIndex = 281
        Me.LabelSp274.Text = "LabelSp274"
        '
        'LabelSp275
        '
        Me.LabelSp275.AutoSize = True
        Me.LabelSp275.Location = New System.Drawing.Point(20, 24)
        Me.LabelSp275.Name = "LabelSp275"
        Me.LabelSp275.Size = New System.Drawing.Size(77, 16)
        Me.LabelSp275.TabIndex = 280
        Me.LabelSp275.Text = "PermitTable"
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColImagesArray = Nothing
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.ColumnHeadersHeight = 23
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Aquamarine
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel2.BooleanFieldToFullRow = False
        ToExcel2.PromptForCompletion = True
        ToExcel2.PromptForSaveFile = False
        ToExcel2.SubTitle = ""
        ToExcel2.Title = ""
        ToExcel2.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel2
        Me.DataGridView1.Highlighter.HighlightColor = System.Drawing.Color.Aquamarine
        Me.DataGridView1.Location = New System.Drawing.Point(23, 48)
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter4.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter4.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter4.DocName = Nothing
        DGVPrinter4.Footer = Nothing
        DGVPrinter4.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter4.FooterColor = System.Drawing.Color.Black
        DGVPrinter4.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.FooterFormat = StringFormat1
        DGVPrinter4.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.FooterSpacing = 0.0!
        DGVPrinter4.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter4.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter4.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.HeaderColorCustom = False
        DGVPrinter4.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter4.KeepRowsTogether = True
        DGVPrinter4.Owner = Nothing
        DGVPrinter4.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter4.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter4.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat2.Alignment = System.Drawing.StringAlignment.Far
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.PageNumberFormat = StringFormat2
        DGVPrinter4.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.PageNumberInHeader = False
        DGVPrinter4.PageNumberOnSeparateLine = False
        DGVPrinter4.PageNumbers = True
        DGVPrinter4.PageSeparator = " of "
        DGVPrinter4.PageText = "Page "
        DGVPrinter4.PartText = " - Part "
        DGVPrinter4.PorportionalColumns = False
        DGVPrinter4.PreviewDialog = Nothing
        DGVPrinter4.PreviewDialogIcon = Nothing
        DGVPrinter4.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter4.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter4.PrintColumnHeaders = CType(Nothing, System.Nullable(Of Boolean))
        DGVPrinter4.PrinterName = Nothing
        DGVPrinter4.PrintFooter = True
        DGVPrinter4.PrintHeader = True
        DGVPrinter4.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter4.PrintPreviewZoom = 1.0R
        DGVPrinter4.PrintRowHeaders = New System.Nullable(Of Boolean)(False)
        DGVPrinter4.PrintSummary = False
        DGVPrinter4.RowHeaderCellDefaultText = Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter4.RowHeaderCellStyle = Nothing
        DGVPrinter4.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter4.ShowTotalPageNumber = False
        DGVPrinter4.SkipColumns = ""
        DGVPrinter4.SubTitle = Nothing
        DGVPrinter4.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter4.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter4.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.SubTitleFormat = StringFormat3
        DGVPrinter4.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.SubTitleSpacing = 0.0!
        DGVPrinter4.SummryPanel = Nothing
        DGVPrinter4.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter4.Title = Nothing
        DGVPrinter4.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter4.TitleColor = System.Drawing.Color.Black
        DGVPrinter4.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.TitleFormat = StringFormat4
        DGVPrinter4.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.TitleSpacing = 0.0!
        Me.DataGridView1.PrintOptions = DGVPrinter4
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 30
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowHeades.HeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(722, 58)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 278
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'LabelSp102
        '
        Me.LabelSp102.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp102.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp102.Location = New System.Drawing.Point(5, 492)
        Me.LabelSp102.Name = "LabelSp102"
        Me.LabelSp102.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp102.TabIndex = 164
        Me.LabelSp102.Text = "SystemData.Options"
        '
        'SupportLogin
        '
        Me.SupportLogin.BackColor = System.Drawing.Color.Transparent
        Me.SupportLogin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportLogin.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SupportLogin.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SupportLogin.Enabled = False
        Me.SupportLogin.Location = New System.Drawing.Point(8, 515)
        Me.SupportLogin.Name = "SupportLogin"
        Me.SupportLogin.Size = New System.Drawing.Size(162, 20)
        Me.SupportLogin.TabIndex = 163
        Me.SupportLogin.Text = "SupportLogin"
        Me.SupportLogin.TextForNormal = "SupportLogin"
        Me.SupportLogin.UseVisualStyleBackColor = False
        '
        'SupportCompanyOpen
        '
        Me.SupportCompanyOpen.BackColor = System.Drawing.Color.Transparent
        Me.SupportCompanyOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportCompanyOpen.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SupportCompanyOpen.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SupportCompanyOpen.Enabled = False
        Me.SupportCompanyOpen.Location = New System.Drawing.Point(8, 535)
        Me.SupportCompanyOpen.Name = "SupportCompanyOpen"
        Me.SupportCompanyOpen.Size = New System.Drawing.Size(162, 20)
        Me.SupportCompanyOpen.TabIndex = 162
        Me.SupportCompanyOpen.Text = "SupportCompanyOpen"
        Me.SupportCompanyOpen.TextForNormal = "SupportCompanyOpen"
        Me.SupportCompanyOpen.UseVisualStyleBackColor = False
        '
        'LabelSp101
        '
        Me.LabelSp101.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp101.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp101.Location = New System.Drawing.Point(318, 285)
        Me.LabelSp101.Name = "LabelSp101"
        Me.LabelSp101.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp101.TabIndex = 161
        Me.LabelSp101.Text = "SetSpanYear (Company.Period)"
        '
        'LabelSp99
        '
        Me.LabelSp99.BackColor = System.Drawing.Color.White
        Me.LabelSp99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp99.Location = New System.Drawing.Point(446, 306)
        Me.LabelSp99.Name = "LabelSp99"
        Me.LabelSp99.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp99.TabIndex = 160
        Me.LabelSp99.Text = "LabelSp99"
        '
        'LabelSp100
        '
        Me.LabelSp100.AutoSize = True
        Me.LabelSp100.Location = New System.Drawing.Point(339, 306)
        Me.LabelSp100.Name = "LabelSp100"
        Me.LabelSp100.Size = New System.Drawing.Size(63, 16)
        Me.LabelSp100.TabIndex = 159
        Me.LabelSp100.Text = "SpanYear"
        '
        'LabelSp97
        '
        Me.LabelSp97.BackColor = System.Drawing.Color.White
        Me.LabelSp97.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp97.Location = New System.Drawing.Point(446, 199)
        Me.LabelSp97.Name = "LabelSp97"
        Me.LabelSp97.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp97.TabIndex = 158
        Me.LabelSp97.Text = "LabelSp97"
        '
        'LabelSp98
        '
        Me.LabelSp98.AutoSize = True
        Me.LabelSp98.Location = New System.Drawing.Point(339, 199)
        Me.LabelSp98.Name = "LabelSp98"
        Me.LabelSp98.Size = New System.Drawing.Size(66, 16)
        Me.LabelSp98.TabIndex = 157
        Me.LabelSp98.Text = "DevLocTxt"
        '
        'LabelSp95
        '
        Me.LabelSp95.BackColor = System.Drawing.Color.White
        Me.LabelSp95.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp95.Location = New System.Drawing.Point(446, 177)
        Me.LabelSp95.Name = "LabelSp95"
        Me.LabelSp95.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp95.TabIndex = 156
        Me.LabelSp95.Text = "LabelSp95"
        '
        'LabelSp96
        '
        Me.LabelSp96.AutoSize = True
        Me.LabelSp96.Location = New System.Drawing.Point(339, 177)
        Me.LabelSp96.Name = "LabelSp96"
        Me.LabelSp96.Size = New System.Drawing.Size(86, 16)
        Me.LabelSp96.TabIndex = 155
        Me.LabelSp96.Text = "TcpIpAddress"
        '
        'LabelSp93
        '
        Me.LabelSp93.BackColor = System.Drawing.Color.White
        Me.LabelSp93.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp93.Location = New System.Drawing.Point(446, 100)
        Me.LabelSp93.Name = "LabelSp93"
        Me.LabelSp93.Size = New System.Drawing.Size(149, 55)
        Me.LabelSp93.TabIndex = 154
        Me.LabelSp93.Text = "LabelSp93"
        '
        'LabelSp94
        '
        Me.LabelSp94.AutoSize = True
        Me.LabelSp94.Location = New System.Drawing.Point(339, 100)
        Me.LabelSp94.Name = "LabelSp94"
        Me.LabelSp94.Size = New System.Drawing.Size(74, 16)
        Me.LabelSp94.TabIndex = 153
        Me.LabelSp94.Text = "TableStruct"
        '
        'LabelSp91
        '
        Me.LabelSp91.BackColor = System.Drawing.Color.White
        Me.LabelSp91.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp91.Location = New System.Drawing.Point(446, 78)
        Me.LabelSp91.Name = "LabelSp91"
        Me.LabelSp91.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp91.TabIndex = 152
        Me.LabelSp91.Text = "LabelSp91"
        '
        'LabelSp92
        '
        Me.LabelSp92.AutoSize = True
        Me.LabelSp92.Location = New System.Drawing.Point(339, 78)
        Me.LabelSp92.Name = "LabelSp92"
        Me.LabelSp92.Size = New System.Drawing.Size(32, 16)
        Me.LabelSp92.TabIndex = 151
        Me.LabelSp92.Text = "Pwd"
        '
        'LabelSp89
        '
        Me.LabelSp89.BackColor = System.Drawing.Color.White
        Me.LabelSp89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp89.Location = New System.Drawing.Point(446, 56)
        Me.LabelSp89.Name = "LabelSp89"
        Me.LabelSp89.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp89.TabIndex = 150
        Me.LabelSp89.Text = "LabelSp89"
        '
        'LabelSp90
        '
        Me.LabelSp90.AutoSize = True
        Me.LabelSp90.Location = New System.Drawing.Point(339, 56)
        Me.LabelSp90.Name = "LabelSp90"
        Me.LabelSp90.Size = New System.Drawing.Size(73, 16)
        Me.LabelSp90.TabIndex = 149
        Me.LabelSp90.Text = "TableName"
        '
        'LabelSp87
        '
        Me.LabelSp87.BackColor = System.Drawing.Color.White
        Me.LabelSp87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp87.Location = New System.Drawing.Point(446, 34)
        Me.LabelSp87.Name = "LabelSp87"
        Me.LabelSp87.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp87.TabIndex = 148
        Me.LabelSp87.Text = "LabelSp87"
        '
        'LabelSp88
        '
        Me.LabelSp88.AutoSize = True
        Me.LabelSp88.Location = New System.Drawing.Point(339, 34)
        Me.LabelSp88.Name = "LabelSp88"
        Me.LabelSp88.Size = New System.Drawing.Size(76, 16)
        Me.LabelSp88.TabIndex = 147
        Me.LabelSp88.Text = "DbFileName"
        '
        'LabelSp86
        '
        Me.LabelSp86.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp86.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp86.Location = New System.Drawing.Point(318, 10)
        Me.LabelSp86.Name = "LabelSp86"
        Me.LabelSp86.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp86.TabIndex = 146
        Me.LabelSp86.Text = "InitSysFile (UserData)"
        '
        'LabelSp84
        '
        Me.LabelSp84.BackColor = System.Drawing.Color.White
        Me.LabelSp84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp84.Location = New System.Drawing.Point(133, 437)
        Me.LabelSp84.Name = "LabelSp84"
        Me.LabelSp84.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp84.TabIndex = 145
        Me.LabelSp84.Text = "LabelSp84"
        '
        'LabelSp85
        '
        Me.LabelSp85.AutoSize = True
        Me.LabelSp85.Location = New System.Drawing.Point(26, 437)
        Me.LabelSp85.Name = "LabelSp85"
        Me.LabelSp85.Size = New System.Drawing.Size(97, 16)
        Me.LabelSp85.TabIndex = 144
        Me.LabelSp85.Text = "PeriodDateField"
        '
        'LabelSp82
        '
        Me.LabelSp82.BackColor = System.Drawing.Color.White
        Me.LabelSp82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp82.Location = New System.Drawing.Point(133, 415)
        Me.LabelSp82.Name = "LabelSp82"
        Me.LabelSp82.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp82.TabIndex = 143
        Me.LabelSp82.Text = "LabelSp82"
        '
        'LabelSp83
        '
        Me.LabelSp83.AutoSize = True
        Me.LabelSp83.Location = New System.Drawing.Point(26, 415)
        Me.LabelSp83.Name = "LabelSp83"
        Me.LabelSp83.Size = New System.Drawing.Size(76, 16)
        Me.LabelSp83.TabIndex = 142
        Me.LabelSp83.Text = "PeriodTable"
        '
        'LabelSp81
        '
        Me.LabelSp81.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp81.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp81.Location = New System.Drawing.Point(5, 393)
        Me.LabelSp81.Name = "LabelSp81"
        Me.LabelSp81.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp81.TabIndex = 141
        Me.LabelSp81.Text = "InitPeriodTable (BusinessData)"
        '
        'LabelSp79
        '
        Me.LabelSp79.BackColor = System.Drawing.Color.White
        Me.LabelSp79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp79.Location = New System.Drawing.Point(133, 350)
        Me.LabelSp79.Name = "LabelSp79"
        Me.LabelSp79.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp79.TabIndex = 140
        Me.LabelSp79.Text = "LabelSp79"
        '
        'LabelSp80
        '
        Me.LabelSp80.AutoSize = True
        Me.LabelSp80.Location = New System.Drawing.Point(26, 350)
        Me.LabelSp80.Name = "LabelSp80"
        Me.LabelSp80.Size = New System.Drawing.Size(78, 16)
        Me.LabelSp80.TabIndex = 139
        Me.LabelSp80.Text = "DataFilePwd"
        '
        'LabelSp77
        '
        Me.LabelSp77.BackColor = System.Drawing.Color.White
        Me.LabelSp77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp77.Location = New System.Drawing.Point(133, 328)
        Me.LabelSp77.Name = "LabelSp77"
        Me.LabelSp77.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp77.TabIndex = 138
        Me.LabelSp77.Text = "LabelSp77"
        '
        'LabelSp78
        '
        Me.LabelSp78.AutoSize = True
        Me.LabelSp78.Location = New System.Drawing.Point(26, 328)
        Me.LabelSp78.Name = "LabelSp78"
        Me.LabelSp78.Size = New System.Drawing.Size(54, 16)
        Me.LabelSp78.TabIndex = 137
        Me.LabelSp78.Text = "DataFile"
        '
        'LabelSp75
        '
        Me.LabelSp75.BackColor = System.Drawing.Color.White
        Me.LabelSp75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp75.Location = New System.Drawing.Point(133, 306)
        Me.LabelSp75.Name = "LabelSp75"
        Me.LabelSp75.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp75.TabIndex = 136
        Me.LabelSp75.Text = "LabelSp75"
        '
        'LabelSp76
        '
        Me.LabelSp76.AutoSize = True
        Me.LabelSp76.Location = New System.Drawing.Point(26, 306)
        Me.LabelSp76.Name = "LabelSp76"
        Me.LabelSp76.Size = New System.Drawing.Size(89, 16)
        Me.LabelSp76.TabIndex = 135
        Me.LabelSp76.Text = "DataBaseType"
        '
        'LabelSp74
        '
        Me.LabelSp74.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp74.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp74.Location = New System.Drawing.Point(5, 285)
        Me.LabelSp74.Name = "LabelSp74"
        Me.LabelSp74.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp74.TabIndex = 134
        Me.LabelSp74.Text = "Init (BusinessData)"
        '
        'LabelSp72
        '
        Me.LabelSp72.BackColor = System.Drawing.Color.White
        Me.LabelSp72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp72.Location = New System.Drawing.Point(133, 243)
        Me.LabelSp72.Name = "LabelSp72"
        Me.LabelSp72.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp72.TabIndex = 133
        Me.LabelSp72.Text = "LabelSp72"
        '
        'LabelSp73
        '
        Me.LabelSp73.AutoSize = True
        Me.LabelSp73.Location = New System.Drawing.Point(26, 243)
        Me.LabelSp73.Name = "LabelSp73"
        Me.LabelSp73.Size = New System.Drawing.Size(78, 16)
        Me.LabelSp73.TabIndex = 132
        Me.LabelSp73.Text = "DataFilePwd"
        '
        'LabelSp70
        '
        Me.LabelSp70.BackColor = System.Drawing.Color.White
        Me.LabelSp70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp70.Location = New System.Drawing.Point(133, 221)
        Me.LabelSp70.Name = "LabelSp70"
        Me.LabelSp70.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp70.TabIndex = 131
        Me.LabelSp70.Text = "LabelSp70"
        '
        'LabelSp71
        '
        Me.LabelSp71.AutoSize = True
        Me.LabelSp71.Location = New System.Drawing.Point(26, 221)
        Me.LabelSp71.Name = "LabelSp71"
        Me.LabelSp71.Size = New System.Drawing.Size(112, 16)
        Me.LabelSp71.TabIndex = 130
        Me.LabelSp71.Text = "Database/DataFile"
        '
        'LabelSp68
        '
        Me.LabelSp68.BackColor = System.Drawing.Color.White
        Me.LabelSp68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp68.Location = New System.Drawing.Point(133, 199)
        Me.LabelSp68.Name = "LabelSp68"
        Me.LabelSp68.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp68.TabIndex = 129
        Me.LabelSp68.Text = "LabelSp68"
        '
        'LabelSp69
        '
        Me.LabelSp69.AutoSize = True
        Me.LabelSp69.Location = New System.Drawing.Point(26, 199)
        Me.LabelSp69.Name = "LabelSp69"
        Me.LabelSp69.Size = New System.Drawing.Size(101, 16)
        Me.LabelSp69.TabIndex = 128
        Me.LabelSp69.Text = "UserId/DataPath"
        '
        'LabelSp66
        '
        Me.LabelSp66.BackColor = System.Drawing.Color.White
        Me.LabelSp66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp66.Location = New System.Drawing.Point(133, 177)
        Me.LabelSp66.Name = "LabelSp66"
        Me.LabelSp66.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp66.TabIndex = 127
        Me.LabelSp66.Text = "LabelSp66"
        '
        'LabelSp67
        '
        Me.LabelSp67.AutoSize = True
        Me.LabelSp67.Location = New System.Drawing.Point(26, 177)
        Me.LabelSp67.Name = "LabelSp67"
        Me.LabelSp67.Size = New System.Drawing.Size(89, 16)
        Me.LabelSp67.TabIndex = 126
        Me.LabelSp67.Text = "DataBaseType"
        '
        'LabelSp65
        '
        Me.LabelSp65.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp65.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp65.Location = New System.Drawing.Point(5, 157)
        Me.LabelSp65.Name = "LabelSp65"
        Me.LabelSp65.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp65.TabIndex = 125
        Me.LabelSp65.Text = "InitServer (BusinessData)"
        '
        'LabelSp63
        '
        Me.LabelSp63.BackColor = System.Drawing.Color.White
        Me.LabelSp63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp63.Location = New System.Drawing.Point(133, 107)
        Me.LabelSp63.Name = "LabelSp63"
        Me.LabelSp63.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp63.TabIndex = 124
        Me.LabelSp63.Text = "LabelSp63"
        '
        'LabelSp64
        '
        Me.LabelSp64.AutoSize = True
        Me.LabelSp64.Location = New System.Drawing.Point(26, 107)
        Me.LabelSp64.Name = "LabelSp64"
        Me.LabelSp64.Size = New System.Drawing.Size(69, 16)
        Me.LabelSp64.TabIndex = 123
        Me.LabelSp64.Text = "hislock_sid"
        '
        'LabelSp61
        '
        Me.LabelSp61.BackColor = System.Drawing.Color.White
        Me.LabelSp61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp61.Location = New System.Drawing.Point(133, 85)
        Me.LabelSp61.Name = "LabelSp61"
        Me.LabelSp61.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp61.TabIndex = 122
        Me.LabelSp61.Text = "LabelSp61"
        '
        'LabelSp62
        '
        Me.LabelSp62.AutoSize = True
        Me.LabelSp62.Location = New System.Drawing.Point(26, 85)
        Me.LabelSp62.Name = "LabelSp62"
        Me.LabelSp62.Size = New System.Drawing.Size(74, 16)
        Me.LabelSp62.TabIndex = 121
        Me.LabelSp62.Text = "hislock_app"
        '
        'LabelSp59
        '
        Me.LabelSp59.BackColor = System.Drawing.Color.White
        Me.LabelSp59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp59.Location = New System.Drawing.Point(133, 56)
        Me.LabelSp59.Name = "LabelSp59"
        Me.LabelSp59.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp59.TabIndex = 120
        Me.LabelSp59.Text = "LabelSp59"
        '
        'LabelSp60
        '
        Me.LabelSp60.AutoSize = True
        Me.LabelSp60.Location = New System.Drawing.Point(26, 56)
        Me.LabelSp60.Name = "LabelSp60"
        Me.LabelSp60.Size = New System.Drawing.Size(62, 16)
        Me.LabelSp60.TabIndex = 119
        Me.LabelSp60.Text = "solar_key"
        '
        'LabelSp57
        '
        Me.LabelSp57.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp57.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp57.Location = New System.Drawing.Point(5, 10)
        Me.LabelSp57.Name = "LabelSp57"
        Me.LabelSp57.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp57.TabIndex = 116
        Me.LabelSp57.Text = "AppLockData"
        '
        'LabelSp56
        '
        Me.LabelSp56.BackColor = System.Drawing.Color.White
        Me.LabelSp56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp56.Location = New System.Drawing.Point(133, 34)
        Me.LabelSp56.Name = "LabelSp56"
        Me.LabelSp56.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp56.TabIndex = 118
        Me.LabelSp56.Text = "LabelSp56"
        '
        'LabelSp58
        '
        Me.LabelSp58.AutoSize = True
        Me.LabelSp58.Location = New System.Drawing.Point(26, 34)
        Me.LabelSp58.Name = "LabelSp58"
        Me.LabelSp58.Size = New System.Drawing.Size(64, 16)
        Me.LabelSp58.TabIndex = 117
        Me.LabelSp58.Text = "solar_app"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(647, 42)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 23)
        Me.Button2.TabIndex = 250
        Me.Button2.Text = "Rotate Text"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'btnWinRepo
        '
        Me.btnWinRepo.BackColor = System.Drawing.Color.LightCyan
        Me.btnWinRepo.Location = New System.Drawing.Point(1064, 49)
        Me.btnWinRepo.Name = "btnWinRepo"
        Me.btnWinRepo.Size = New System.Drawing.Size(154, 23)
        Me.btnWinRepo.TabIndex = 251
        Me.btnWinRepo.Text = "Win Report generator"
        Me.btnWinRepo.UseVisualStyleBackColor = False
        '
        'btnDosRepo
        '
        Me.btnDosRepo.BackColor = System.Drawing.Color.Aquamarine
        Me.btnDosRepo.Location = New System.Drawing.Point(1064, 75)
        Me.btnDosRepo.Name = "btnDosRepo"
        Me.btnDosRepo.Size = New System.Drawing.Size(154, 23)
        Me.btnDosRepo.TabIndex = 252
        Me.btnDosRepo.Text = "Dos Report generator"
        Me.btnDosRepo.UseVisualStyleBackColor = False
        '
        'LabelSp300
        '
        Me.LabelSp300.BackColor = System.Drawing.Color.White
        Me.LabelSp300.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp300.Location = New System.Drawing.Point(173, 66)
        Me.LabelSp300.Name = "LabelSp300"
        Me.LabelSp300.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp300.TabIndex = 202
        Me.LabelSp300.Text = "LabelSp300"
        '
        'LabelSp301
        '
        Me.LabelSp301.AutoSize = True
        Me.LabelSp301.Location = New System.Drawing.Point(43, 66)
        Me.LabelSp301.Name = "LabelSp301"
        Me.LabelSp301.Size = New System.Drawing.Size(109, 16)
        Me.LabelSp301.TabIndex = 201
        Me.LabelSp301.Text = "Phone (e.g. SMS)"
        '
        'frmSystemDataView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = 0
        Me.Border.InnerBorderCorners.LowerLeft = 0
        Me.Border.InnerBorderCorners.LowerRight = 0
        Me.Border.InnerBorderCorners.UpperLeft = 0
        Me.Border.InnerBorderCorners.UpperRight = 0
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.ModeOn = True
        Me.ClientSize = New System.Drawing.Size(1244, 787)
        Me.Controls.Add(Me.btnDosRepo)
        Me.Controls.Add(Me.btnWinRepo)
        Me.Controls.Add(Me.TbControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnProjCodeGenerator)
        Me.Controls.Add(Me.btnThememaker)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.BoxRightOffset = New System.Drawing.Point(6, 0)
        Me.HisabForm.EscCloseSupport = True
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSystemDataView"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAppServer5"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.btnThememaker, 0)
        Me.Controls.SetChildIndex(Me.btnProjCodeGenerator, 0)
        Me.Controls.SetChildIndex(Me.Button2, 0)
        Me.Controls.SetChildIndex(Me.TbControl1, 0)
        Me.Controls.SetChildIndex(Me.btnWinRepo, 0)
        Me.Controls.SetChildIndex(Me.btnDosRepo, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbControl1.ResumeLayout(False)
        Me.tabPgSystemData.ResumeLayout(False)
        Me.tabPgSystemData.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpBackcolor1.ResumeLayout(False)
        Me.grpBackcolor1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWallpaper1.ResumeLayout(False)
        Me.grpWallpaper1.PerformLayout()
        Me.TabSystemData2.ResumeLayout(False)
        Me.TbControl2.ResumeLayout(False)
        Me.TabUser.ResumeLayout(False)
        Me.TabUser.PerformLayout()
        Me.TabCompany.ResumeLayout(False)
        Me.TabCompany.PerformLayout()
        Me.TabReports.ResumeLayout(False)
        Me.TabReports.PerformLayout()
        Me.TabSkins.ResumeLayout(False)
        Me.TabSkins.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.tabPgBusinessData.ResumeLayout(False)
        Me.tabPgBusinessData.PerformLayout()
        Me.GrpBox_oSQL.ResumeLayout(False)
        Me.GrpBox_oSQL.PerformLayout()
        Me.TabDataMaster.ResumeLayout(False)
        Me.TabDataMaster.PerformLayout()
        Me.TabConfig.ResumeLayout(False)
        Me.TabConfig.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
