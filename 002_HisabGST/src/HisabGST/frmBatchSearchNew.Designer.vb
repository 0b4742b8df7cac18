Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchSearchNew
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
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel8 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter8 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat29 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat30 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat31 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat32 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchSearchNew))
        Me.BatchList1 = New DevExpress.XtraEditors.ListBoxControl()
        Me.ItemList1 = New DevExpress.XtraEditors.ListBoxControl()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.ChkBox1 = New HisabSys.Controls.ChkBox()
        CType(Me.BatchList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BatchList1
        '
        Me.BatchList1.Appearance.BackColor = System.Drawing.Color.AntiqueWhite
        Me.BatchList1.Appearance.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.BatchList1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.BatchList1.Appearance.Options.UseBackColor = True
        Me.BatchList1.Appearance.Options.UseFont = True
        Me.BatchList1.Appearance.Options.UseForeColor = True
        Me.BatchList1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.BatchList1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BatchList1.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.BatchList1.IncrementalSearch = True
        Me.BatchList1.Location = New System.Drawing.Point(343, 8)
        Me.BatchList1.LookAndFeel.SkinName = "Visual Studio 2013 Dark"
        Me.BatchList1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.BatchList1.Name = "BatchList1"
        Me.BatchList1.Size = New System.Drawing.Size(199, 323)
        Me.BatchList1.TabIndex = 16
        '
        'ItemList1
        '
        Me.ItemList1.Appearance.BackColor = System.Drawing.Color.SeaShell
        Me.ItemList1.Appearance.BackColor2 = System.Drawing.Color.PeachPuff
        Me.ItemList1.Appearance.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.ItemList1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ItemList1.Appearance.Options.UseBackColor = True
        Me.ItemList1.Appearance.Options.UseFont = True
        Me.ItemList1.Appearance.Options.UseForeColor = True
        Me.ItemList1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.ItemList1.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.ItemList1.IncrementalSearch = True
        Me.ItemList1.Location = New System.Drawing.Point(8, 8)
        Me.ItemList1.LookAndFeel.SkinName = "Visual Studio 2013 Dark"
        Me.ItemList1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.ItemList1.Name = "ItemList1"
        Me.ItemList1.Size = New System.Drawing.Size(327, 359)
        Me.ItemList1.TabIndex = 17
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle40
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColImagesArray = Nothing
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle41.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle41.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle41.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle41
        Me.DataGridView1.ColumnHeadersHeight = 23
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle42
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel8.BooleanFieldToFullRow = False
        ToExcel8.PromptForCompletion = True
        ToExcel8.PromptForSaveFile = False
        ToExcel8.SubTitle = ""
        ToExcel8.Title = ""
        ToExcel8.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel8
        Me.DataGridView1.Location = New System.Drawing.Point(548, 8)
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter8.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter8.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter8.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        DGVPrinter8.DocName = Nothing
        DGVPrinter8.Footer = Nothing
        DGVPrinter8.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter8.FooterColor = System.Drawing.Color.Black
        DGVPrinter8.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat29.Alignment = System.Drawing.StringAlignment.Center
        StringFormat29.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat29.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat29.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat29.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter8.FooterFormat = StringFormat29
        DGVPrinter8.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        DGVPrinter8.FooterSpacing = 0.0!
        DGVPrinter8.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter8.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter8.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter8.HeaderColorCustom = False
        DGVPrinter8.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter8.KeepRowsTogether = True
        DGVPrinter8.Owner = Nothing
        DGVPrinter8.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter8.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter8.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat30.Alignment = System.Drawing.StringAlignment.Far
        StringFormat30.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat30.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat30.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat30.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter8.PageNumberFormat = StringFormat30
        DGVPrinter8.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        DGVPrinter8.PageNumberInHeader = False
        DGVPrinter8.PageNumberOnSeparateLine = False
        DGVPrinter8.PageNumbers = True
        DGVPrinter8.PageSeparator = " of "
        DGVPrinter8.PageText = "Page "
        DGVPrinter8.PartText = " - Part "
        DGVPrinter8.PorportionalColumns = False
        DGVPrinter8.PreviewDialog = Nothing
        DGVPrinter8.PreviewDialogIcon = Nothing
        DGVPrinter8.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter8.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter8.PrintColumnHeaders = Nothing
        DGVPrinter8.PrinterName = Nothing
        DGVPrinter8.PrintFooter = True
        DGVPrinter8.PrintHeader = True
        DGVPrinter8.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter8.PrintPreviewZoom = 1.0R
        DGVPrinter8.PrintRowHeaders = New System.Nullable(Of Boolean)(False)
        DGVPrinter8.PrintSummary = False
        DGVPrinter8.RowHeaderCellDefaultText = ChrW(9)
        DGVPrinter8.RowHeaderCellStyle = Nothing
        DGVPrinter8.RowHeight = CType(0, HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting)
        DGVPrinter8.ShowTotalPageNumber = False
        DGVPrinter8.SkipColumns = ""
        DGVPrinter8.SubTitle = Nothing
        DGVPrinter8.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter8.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter8.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat31.Alignment = System.Drawing.StringAlignment.Center
        StringFormat31.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat31.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat31.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat31.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter8.SubTitleFormat = StringFormat31
        DGVPrinter8.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        DGVPrinter8.SubTitleSpacing = 0.0!
        DGVPrinter8.SummryPanel = Nothing
        DGVPrinter8.TableAlignment = CType(0, HisabSys.DGVPrinterHelper.DGVPrinter.Alignment)
        DGVPrinter8.Title = Nothing
        DGVPrinter8.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter8.TitleColor = System.Drawing.Color.Black
        DGVPrinter8.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat32.Alignment = System.Drawing.StringAlignment.Center
        StringFormat32.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat32.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat32.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat32.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter8.TitleFormat = StringFormat32
        DGVPrinter8.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        DGVPrinter8.TitleSpacing = 0.0!
        Me.DataGridView1.PrintOptions = DGVPrinter8
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle43.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle43.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle43.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridView1.RowHeadersWidth = 41
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(616, 359)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 18
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'ChkBox1
        '
        Me.ChkBox1.BackColor = System.Drawing.Color.Transparent
        Me.ChkBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBox1.Location = New System.Drawing.Point(361, 342)
        Me.ChkBox1.Name = "ChkBox1"
        Me.ChkBox1.Size = New System.Drawing.Size(130, 24)
        Me.ChkBox1.TabIndex = 19
        Me.ChkBox1.Text = "Previous Year"
        Me.ChkBox1.TextForNormal = "Previous Year"
        Me.ChkBox1.UseVisualStyleBackColor = False
        '
        'frmBatchSearchNew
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
        Me.ClientSize = New System.Drawing.Size(1174, 370)
        Me.Controls.Add(Me.ChkBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ItemList1)
        Me.Controls.Add(Me.BatchList1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.EscCloseSupport = True
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBatchSearchNew"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Batch Search"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.BatchList1, 0)
        Me.Controls.SetChildIndex(Me.ItemList1, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.ChkBox1, 0)
        CType(Me.BatchList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BatchList1 As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents ItemList1 As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents ChkBox1 As HisabSys.Controls.ChkBox

End Class
End Namespace
