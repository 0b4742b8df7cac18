Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFillExpiry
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
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel7 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel()
        Dim DGVPrinter3 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter()
        Dim StringFormat11 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat12 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat13 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat14 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFillExpiry))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.txtDays = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.dgvExpiryStock = New HisabSys.Controls.DataGridView()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.btnSaveDetails = New HisabSys.Controls.CButton()
        Me.btnFillItems = New HisabSys.Controls.CButton()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(Me.dgvExpiryStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 24)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Expiry with in "
        '
        'txtDays
        '
        Me.txtDays.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDays.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDays.EntryValidity.ShowErrorIcon = False
        Me.txtDays.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDays.IsChangedByDesigner = True
        Me.txtDays.Location = New System.Drawing.Point(138, 11)
        Me.txtDays.Name = "txtDays"
        Me.txtDays.NextKey = HisabSys.eNextByTab.Single
        Me.txtDays.Size = New System.Drawing.Size(56, 29)
        Me.txtDays.StatusBarText.StatusBarText = Nothing
        Me.txtDays.TabIndex = 0
        Me.txtDays.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtDays.VfpLike = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(199, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 24)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Days"
        '
        'dgvExpiryStock
        '
        Me.dgvExpiryStock._RayDefaultState = False
        Me.dgvExpiryStock.AllowUserToAddRows = False
        Me.dgvExpiryStock.AlternateForeColor = System.Drawing.Color.Empty
        Me.dgvExpiryStock.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvExpiryStock.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvExpiryStock.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dgvExpiryStock.ColImagesArray = Nothing
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvExpiryStock.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvExpiryStock.ColumnHeadersHeight = 23
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvExpiryStock.DefaultCellStyle = DataGridViewCellStyle25
        Me.dgvExpiryStock.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel7.BooleanFieldToFullRow = False
        ToExcel7.PromptForCompletion = True
        ToExcel7.PromptForSaveFile = False
        ToExcel7.SubTitle = ""
        ToExcel7.Title = ""
        ToExcel7.TransitToFullRow = False
        Me.dgvExpiryStock.ExcelOptions = ToExcel7
        Me.dgvExpiryStock.Location = New System.Drawing.Point(12, 57)
        Me.dgvExpiryStock.Name = "dgvExpiryStock"
        DGVPrinter3.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter3.DocName = Nothing
        DGVPrinter3.Footer = Nothing
        DGVPrinter3.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.FooterColor = System.Drawing.Color.Black
        DGVPrinter3.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat11.Alignment = System.Drawing.StringAlignment.Center
        StringFormat11.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat11.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat11.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat11.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.FooterFormat = StringFormat11
        DGVPrinter3.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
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
        StringFormat12.Alignment = System.Drawing.StringAlignment.Far
        StringFormat12.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat12.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat12.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat12.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.PageNumberFormat = StringFormat12
        DGVPrinter3.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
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
        DGVPrinter3.PreviewZoom = HisabSys.ePreviewZoom.z25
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
        StringFormat13.Alignment = System.Drawing.StringAlignment.Center
        StringFormat13.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat13.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat13.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat13.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.SubTitleFormat = StringFormat13
        DGVPrinter3.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        DGVPrinter3.SubTitleSpacing = 0!
        DGVPrinter3.SummryPanel = Nothing
        DGVPrinter3.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter3.Title = Nothing
        DGVPrinter3.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.TitleColor = System.Drawing.Color.Black
        DGVPrinter3.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat14.Alignment = System.Drawing.StringAlignment.Center
        StringFormat14.FormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        StringFormat14.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat14.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat14.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.TitleFormat = StringFormat14
        DGVPrinter3.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip) _
            Or System.Drawing.StringFormatFlags.NoWrap), System.Drawing.StringFormatFlags)
        DGVPrinter3.TitleSpacing = 0!
        Me.dgvExpiryStock.PrintOptions = DGVPrinter3
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvExpiryStock.RowHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgvExpiryStock.RowHeadersWidth = 41
        Me.dgvExpiryStock.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExpiryStock.ShowRecPosition = Me.Label2
        Me.dgvExpiryStock.Size = New System.Drawing.Size(1220, 449)
        Me.dgvExpiryStock.SumColumns = Nothing
        Me.dgvExpiryStock.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.dgvExpiryStock.TabIndex = 3
        Me.dgvExpiryStock.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.dgvExpiryStock.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1098, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 23)
        Me.Label2.TabIndex = 46
        '
        'btnSaveDetails
        '
        Me.btnSaveDetails.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSaveDetails.Border.Color = System.Drawing.Color.DimGray
        Me.btnSaveDetails.Border.ModeOn = True
        Me.btnSaveDetails.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSaveDetails.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnSaveDetails.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnSaveDetails.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSaveDetails.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnSaveDetails.ForeColor = System.Drawing.Color.Black
        Me.btnSaveDetails.ImageIndex = 0
        Me.btnSaveDetails.IsClicked = False
        Me.btnSaveDetails.Location = New System.Drawing.Point(435, 9)
        Me.btnSaveDetails.Name = "btnSaveDetails"
        Me.btnSaveDetails.Size = New System.Drawing.Size(140, 37)
        Me.btnSaveDetails.TabIndex = 2
        Me.btnSaveDetails.Text = "Export to Excel"
        Me.btnSaveDetails.UseVisualStyleBackColor = True
        '
        'btnFillItems
        '
        Me.btnFillItems.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFillItems.Border.Color = System.Drawing.Color.DimGray
        Me.btnFillItems.Border.ModeOn = True
        Me.btnFillItems.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFillItems.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnFillItems.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnFillItems.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFillItems.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnFillItems.ForeColor = System.Drawing.Color.Black
        Me.btnFillItems.ImageIndex = 0
        Me.btnFillItems.IsClicked = False
        Me.btnFillItems.Location = New System.Drawing.Point(285, 9)
        Me.btnFillItems.Name = "btnFillItems"
        Me.btnFillItems.Size = New System.Drawing.Size(144, 37)
        Me.btnFillItems.TabIndex = 1
        Me.btnFillItems.Text = "Fill Items"
        Me.btnFillItems.UseVisualStyleBackColor = True
        '
        'frmFillExpiry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0US, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(1239, 508)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSaveDetails)
        Me.Controls.Add(Me.btnFillItems)
        Me.Controls.Add(Me.dgvExpiryStock)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDays)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFillExpiry"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Expiry Analysis"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtDays, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.dgvExpiryStock, 0)
        Me.Controls.SetChildIndex(Me.btnFillItems, 0)
        Me.Controls.SetChildIndex(Me.btnSaveDetails, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        CType(Me.dgvExpiryStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtDays As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents dgvExpiryStock As HisabSys.Controls.DataGridView
    Friend WithEvents btnSaveDetails As HisabSys.Controls.CButton
    Friend WithEvents btnFillItems As HisabSys.Controls.CButton
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
End Class
End Namespace
