Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomerGSTN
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel9 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter10 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat10 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat11 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat12 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat13 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.CButton3 = New HisabSys.Controls.CButton()
        Me.dgvPurchaseOrder = New HisabSys.Controls.DataGridView()
        CType(Me.dgvPurchaseOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        CType(Me.CButton1.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = True
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.CButton1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton1.ForeColor = System.Drawing.Color.White
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = False
        Me.CButton1.Location = New System.Drawing.Point(12, 449)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(146, 35)
        Me.CButton1.TabIndex = 2
        Me.CButton1.Text = "Fill Customer"
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'CButton3
        '
        Me.CButton3.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        CType(Me.CButton3.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.CButton3.Border.ModeOn = True
        Me.CButton3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton3.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.CButton3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton3.ForeColor = System.Drawing.Color.White
        Me.CButton3.ImageIndex = 0
        Me.CButton3.IsClicked = False
        Me.CButton3.Location = New System.Drawing.Point(175, 449)
        Me.CButton3.Name = "CButton3"
        Me.CButton3.Size = New System.Drawing.Size(155, 35)
        Me.CButton3.TabIndex = 5
        Me.CButton3.Text = "Check Status"
        Me.CButton3.UseVisualStyleBackColor = True
        '
        'dgvPurchaseOrder
        '
        Me.dgvPurchaseOrder._RayDefaultState = False
        Me.dgvPurchaseOrder.AllowUserToAddRows = False
        Me.dgvPurchaseOrder.AlternateForeColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvPurchaseOrder.BorderStyle = System.Windows.Forms.BorderStyle.None
        CType(Me.dgvPurchaseOrder.ColHeades.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.ColImagesArray = Nothing
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPurchaseOrder.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvPurchaseOrder.ColumnHeadersHeight = 23
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPurchaseOrder.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvPurchaseOrder.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel9.BooleanFieldToFullRow = False
        ToExcel9.PromptForCompletion = True
        ToExcel9.PromptForSaveFile = False
        ToExcel9.SubTitle = ""
        ToExcel9.Title = ""
        ToExcel9.TransitToFullRow = False
        Me.dgvPurchaseOrder.ExcelOptions = ToExcel9
        Me.dgvPurchaseOrder.Location = New System.Drawing.Point(12, 12)
        Me.dgvPurchaseOrder.Name = "dgvPurchaseOrder"
        DGVPrinter10.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter10.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter10.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter10.DocName = Nothing
        DGVPrinter10.Footer = Nothing
        DGVPrinter10.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter10.FooterColor = System.Drawing.Color.Black
        DGVPrinter10.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat10.Alignment = System.Drawing.StringAlignment.Center
        StringFormat10.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat10.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat10.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat10.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter10.FooterFormat = StringFormat10
        DGVPrinter10.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter10.FooterSpacing = 0!
        DGVPrinter10.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter10.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter10.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter10.HeaderColorCustom = False
        DGVPrinter10.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter10.KeepRowsTogether = True
        DGVPrinter10.Owner = Nothing
        DGVPrinter10.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter10.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter10.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat11.Alignment = System.Drawing.StringAlignment.Far
        StringFormat11.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat11.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat11.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat11.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter10.PageNumberFormat = StringFormat11
        DGVPrinter10.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter10.PageNumberInHeader = False
        DGVPrinter10.PageNumberOnSeparateLine = False
        DGVPrinter10.PageNumbers = True
        DGVPrinter10.PageSeparator = " of "
        DGVPrinter10.PageText = "Page "
        DGVPrinter10.PartText = " - Part "
        DGVPrinter10.PorportionalColumns = False
        DGVPrinter10.PreviewDialog = Nothing
        DGVPrinter10.PreviewDialogIcon = Nothing
        DGVPrinter10.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter10.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter10.PrintColumnHeaders = Nothing
        DGVPrinter10.PrinterName = Nothing
        DGVPrinter10.PrintFooter = True
        DGVPrinter10.PrintHeader = True
        DGVPrinter10.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter10.PrintPreviewZoom = 1.0R
        DGVPrinter10.PrintRowHeaders = New Boolean?(False)
        DGVPrinter10.PrintSummary = False
        DGVPrinter10.RowHeaderCellDefaultText = vbTab
        DGVPrinter10.RowHeaderCellStyle = Nothing
        DGVPrinter10.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.CellHeight
        DGVPrinter10.ShowTotalPageNumber = False
        DGVPrinter10.SkipColumns = ""
        DGVPrinter10.SubTitle = Nothing
        DGVPrinter10.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter10.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter10.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat12.Alignment = System.Drawing.StringAlignment.Center
        StringFormat12.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat12.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat12.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat12.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter10.SubTitleFormat = StringFormat12
        DGVPrinter10.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter10.SubTitleSpacing = 0!
        DGVPrinter10.SummryPanel = Nothing
        DGVPrinter10.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.Left
        DGVPrinter10.Title = Nothing
        DGVPrinter10.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter10.TitleColor = System.Drawing.Color.Black
        DGVPrinter10.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat13.Alignment = System.Drawing.StringAlignment.Center
        StringFormat13.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat13.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat13.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat13.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter10.TitleFormat = StringFormat13
        DGVPrinter10.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
            Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter10.TitleSpacing = 0!
        Me.dgvPurchaseOrder.PrintOptions = DGVPrinter10
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPurchaseOrder.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPurchaseOrder.RowHeadersWidth = 41
        Me.dgvPurchaseOrder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPurchaseOrder.Size = New System.Drawing.Size(1053, 319)
        Me.dgvPurchaseOrder.SumColumns = Nothing
        Me.dgvPurchaseOrder.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.TabIndex = 38
        Me.dgvPurchaseOrder.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.dgvPurchaseOrder.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'CustomerGSTN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1167, 496)
        Me.Controls.Add(Me.dgvPurchaseOrder)
        Me.Controls.Add(Me.CButton3)
        Me.Controls.Add(Me.CButton1)
        Me.Name = "CustomerGSTN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sales Analysis"
        CType(Me.dgvPurchaseOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents CButton3 As HisabSys.Controls.CButton
    Friend WithEvents dgvPurchaseOrder As HisabSys.Controls.DataGridView
End Class
End Namespace
