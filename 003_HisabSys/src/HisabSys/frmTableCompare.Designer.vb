Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableCompare
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If IMAGE_NA0 IsNot Nothing Then IMAGE_NA0.Dispose()
                If IMAGE_OK1 IsNot Nothing Then IMAGE_OK1.Dispose()
                If IMAGE_FAIL2 IsNot Nothing Then IMAGE_FAIL2.Dispose()
                If bs1 IsNot Nothing Then bs1.Dispose()
                If bs2 IsNot Nothing Then bs2.Dispose()
            End If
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ToExcel1 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel
        Dim DGVPrinter1 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ToExcel2 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel
        Dim DGVPrinter2 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter
        Dim StringFormat5 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat6 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat7 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat8 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ConditionColumn1 As HisabSys.DGV.ConditionColumn = New HisabSys.DGV.ConditionColumn
        Dim ConditionalStyle1 As HisabSys.DGV.ConditionalStyle = New HisabSys.DGV.ConditionalStyle
        Dim ConditionalStyle2 As HisabSys.DGV.ConditionalStyle = New HisabSys.DGV.ConditionalStyle
        Dim ConditionalStyle3 As HisabSys.DGV.ConditionalStyle = New HisabSys.DGV.ConditionalStyle
        Dim ConditionalStyle4 As HisabSys.DGV.ConditionalStyle = New HisabSys.DGV.ConditionalStyle
        Dim ConditionalStyle5 As HisabSys.DGV.ConditionalStyle = New HisabSys.DGV.ConditionalStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ToExcel3 As HisabSys.ZENVAREX.ToExcel = New HisabSys.ZENVAREX.ToExcel
        Dim DGVPrinter3 As HisabSys.DGVPrinterHelper.DGVPrinter = New HisabSys.DGVPrinterHelper.DGVPrinter
        Dim StringFormat9 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat10 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat11 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim StringFormat12 As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableCompare))
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.DataGridView1 = New HisabSys.Controls.DataGridView
        Me.Label6 = New HisabSys.Controls.Label
        Me.Label21 = New HisabSys.Controls.Label
        Me.Label20 = New HisabSys.Controls.Label
        Me.Label19 = New HisabSys.Controls.Label
        Me.Label17 = New HisabSys.Controls.Label
        Me.Label16 = New HisabSys.Controls.Label
        Me.lblTableNm = New HisabSys.Controls.Label
        Me.txtTableNm = New HisabSys.Controls.TxtBox
        Me.DataGridView2 = New HisabSys.Controls.DataGridView
        Me.Label12 = New HisabSys.Controls.Label
        Me.Label1 = New HisabSys.Controls.Label
        Me.Label4 = New HisabSys.Controls.Label
        Me.Label7 = New HisabSys.Controls.Label
        Me.btnLoadObjectsBoth = New HisabSys.Controls.xButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.ListBox5 = New System.Windows.Forms.ListBox
        Me.Label15 = New HisabSys.Controls.Label
        Me.Label23 = New HisabSys.Controls.Label
        Me.Label8 = New HisabSys.Controls.Label
        Me.ProgressThread1 = New ProgressThread
        Me.btnModiTableStruct = New HisabSys.Controls.xButton
        Me.btnCopyAbsentTables = New HisabSys.Controls.xButton
        Me.btnCopyAbsentViews = New HisabSys.Controls.xButton
        Me.btnDropAllViews = New HisabSys.Controls.xButton
        Me.Label11 = New HisabSys.Controls.Label
        Me.DataGridView3 = New HisabSys.Controls.DataGridView
        Me.TxtBox1 = New HisabSys.Controls.TxtBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.LabelSp1 = New HisabSys.Controls.LabelSp
        Me.LabelSp3 = New HisabSys.Controls.LabelSp
        Me.txtTargetDb = New HisabSys.Controls.TxtBoxHint
        Me.LabelSp2 = New HisabSys.Controls.LabelSp
        Me.LabelSp4 = New HisabSys.Controls.LabelSp
        Me.LabelSp5 = New HisabSys.Controls.LabelSp
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.LabelSp6 = New HisabSys.Controls.LabelSp
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.LabelSp8 = New HisabSys.Controls.LabelSp
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.LabelSp7 = New HisabSys.Controls.LabelSp
        Me.LabelSp9 = New HisabSys.Controls.LabelSp
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.btnActionReport = New HisabSys.Controls.xButton
        Me.lblMismatchTable = New HisabSys.Controls.Label
        Me.Label3 = New HisabSys.Controls.Label
        Me.lblCompanyNm = New HisabSys.Controls.Label
        Me.Panel1 = New HisabSys.Controls.Panel
        Me.Label22 = New HisabSys.Controls.Label
        Me.Label18 = New HisabSys.Controls.Label
        Me.ListBox6 = New System.Windows.Forms.ListBox
        Me.ListBox7 = New System.Windows.Forms.ListBox
        Me.btnOnOff = New HisabSys.Controls.CButton
        Me.btnCompareTblStruct = New HisabSys.Controls.xButton
        Me.Label2 = New HisabSys.Controls.Label
        Me.Label5 = New HisabSys.Controls.Label
        Me.ListBox4 = New System.Windows.Forms.ListBox
        Me.Label13 = New HisabSys.Controls.Label
        Me.Label14 = New HisabSys.Controls.Label
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.Label24 = New HisabSys.Controls.Label
        Me.Label25 = New HisabSys.Controls.Label
        Me.Label9 = New HisabSys.Controls.Label
        Me.Label10 = New HisabSys.Controls.Label
        Me.Label26 = New HisabSys.Controls.Label
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(278, 112)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(180, 212)
        Me.ListBox2.TabIndex = 58
        '
        'ListBox1
        '
        Me.ListBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(36, 112)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(180, 212)
        Me.ListBox1.TabIndex = 57
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColHeades.ApplyCustom = True
        Me.DataGridView1.ColHeades.BackColor = System.Drawing.Color.SandyBrown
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
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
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
        Me.DataGridView1.Location = New System.Drawing.Point(36, 353)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter1.DocName = Nothing
        DGVPrinter1.Footer = Nothing
        DGVPrinter1.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.FooterColor = System.Drawing.Color.Black
        DGVPrinter1.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.FooterFormat = StringFormat1
        DGVPrinter1.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.FooterSpacing = 0!
        DGVPrinter1.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter1.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.HeaderColorCustom = False
        DGVPrinter1.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter1.KeepRowsTogether = True
        DGVPrinter1.Owner = Nothing
        DGVPrinter1.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter1.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter1.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat2.Alignment = System.Drawing.StringAlignment.Far
        StringFormat2.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.PageNumberFormat = StringFormat2
        DGVPrinter1.PageNumberFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.PageNumberInHeader = False
        DGVPrinter1.PageNumberOnSeparateLine = False
        DGVPrinter1.PageNumbers = True
        DGVPrinter1.PageSeparator = " of "
        DGVPrinter1.PageText = "Page "
        DGVPrinter1.PartText = " - Part "
        DGVPrinter1.PorportionalColumns = False
        DGVPrinter1.PreviewDialog = Nothing
        DGVPrinter1.PreviewDialogIcon = Nothing
        DGVPrinter1.PreviewPages = HisabSys.ePreviewPages.OnePage
        DGVPrinter1.PreviewZoom = HisabSys.ePreviewZoom.z100
        DGVPrinter1.PrintColumnHeaders = Nothing
        DGVPrinter1.PrinterName = Nothing
        DGVPrinter1.PrintFooter = True
        DGVPrinter1.PrintHeader = True
        DGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter1.PrintPreviewZoom = 1.0R
        DGVPrinter1.PrintRowHeaders = New Boolean?(False)
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = ChrW(9)
        DGVPrinter1.RowHeaderCellStyle = Nothing
        DGVPrinter1.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter1.ShowTotalPageNumber = False
        DGVPrinter1.SkipColumns = ""
        DGVPrinter1.SubTitle = Nothing
        DGVPrinter1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter1.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.SubTitleFormat = StringFormat3
        DGVPrinter1.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.SubTitleSpacing = 0!
        DGVPrinter1.SummryPanel = Nothing
        DGVPrinter1.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter1.Title = Nothing
        DGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.TitleColor = System.Drawing.Color.Black
        DGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.TitleFormat = StringFormat4
        DGVPrinter1.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.TitleSpacing = 0!
        Me.DataGridView1.PrintOptions = DGVPrinter1
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 30
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowHeades.HeadersVisible = False
        Me.DataGridView1.RowHeades.HeightResizeable = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowRecPosition = Me.Label6
        Me.DataGridView1.Size = New System.Drawing.Size(423, 171)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 61
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'Label6
        '
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.IndianRed
        Me.Label6.Location = New System.Drawing.Point(19, 396)
        Me.Label6.Name = "Label6"
        Me.Label6.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label6.RotateAngle = -90
        Me.Label6.Size = New System.Drawing.Size(15, 125)
        Me.Label6.StatusBarText.StatusBarText = Nothing
        Me.Label6.TabIndex = 125
        Me.Label6.Text = "Source Objects"
        '
        'Label21
        '
        Me.Label21.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label21.Location = New System.Drawing.Point(261, 262)
        Me.Label21.Name = "Label21"
        Me.Label21.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label21.RotateAngle = -90
        Me.Label21.Size = New System.Drawing.Size(15, 62)
        Me.Label21.StatusBarText.StatusBarText = Nothing
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "Count2:"
        '
        'Label20
        '
        Me.Label20.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.IndianRed
        Me.Label20.Location = New System.Drawing.Point(18, 261)
        Me.Label20.Name = "Label20"
        Me.Label20.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label20.RotateAngle = -90
        Me.Label20.Size = New System.Drawing.Size(15, 62)
        Me.Label20.StatusBarText.StatusBarText = Nothing
        Me.Label20.TabIndex = 59
        Me.Label20.Text = "Count1:"
        '
        'Label19
        '
        Me.Label19.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label19.Border.Color = System.Drawing.Color.Black
        Me.Label19.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.Label19.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label19.FillColor.FillColorA = System.Drawing.Color.Purple
        Me.Label19.FillColor.FillColorB = System.Drawing.Color.Purple
        Me.Label19.FillColor.FillColorC = System.Drawing.Color.DarkMagenta
        Me.Label19.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Yellow
        Me.Label19.Location = New System.Drawing.Point(277, 80)
        Me.Label19.Name = "Label19"
        Me.Label19.Opacity.Opacity = 5
        Me.Label19.Opacity.OpacityMode = True
        Me.Label19.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label19.Size = New System.Drawing.Size(181, 25)
        Me.Label19.StatusBarText.StatusBarText = Nothing
        Me.Label19.TabIndex = 65
        Me.Label19.Text = "Target Database:"
        '
        'Label17
        '
        Me.Label17.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label17.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(35, 74)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(424, 2)
        Me.Label17.StatusBarText.StatusBarText = Nothing
        Me.Label17.TabIndex = 66
        '
        'Label16
        '
        Me.Label16.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label16.Border.Color = System.Drawing.Color.SaddleBrown
        Me.Label16.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.Label16.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label16.FillColor.FillColorA = System.Drawing.Color.PaleVioletRed
        Me.Label16.FillColor.FillColorB = System.Drawing.Color.Crimson
        Me.Label16.FillColor.FillColorC = System.Drawing.Color.Firebrick
        Me.Label16.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Yellow
        Me.Label16.Location = New System.Drawing.Point(35, 80)
        Me.Label16.Name = "Label16"
        Me.Label16.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label16.Size = New System.Drawing.Size(181, 25)
        Me.Label16.StatusBarText.StatusBarText = Nothing
        Me.Label16.TabIndex = 64
        Me.Label16.Text = "Source Database:"
        '
        'lblTableNm
        '
        Me.lblTableNm.AutoSize = True
        Me.lblTableNm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTableNm.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblTableNm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTableNm.Location = New System.Drawing.Point(37, 49)
        Me.lblTableNm.Name = "lblTableNm"
        Me.lblTableNm.Size = New System.Drawing.Size(80, 14)
        Me.lblTableNm.StatusBarText.StatusBarText = Nothing
        Me.lblTableNm.TabIndex = 62
        Me.lblTableNm.Text = "Table Name:"
        '
        'txtTableNm
        '
        Me.txtTableNm.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTableNm.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtTableNm.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTableNm.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTableNm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTableNm.Location = New System.Drawing.Point(123, 47)
        Me.txtTableNm.Name = "txtTableNm"
        Me.txtTableNm.Size = New System.Drawing.Size(224, 22)
        Me.txtTableNm.StatusBarText.StatusBarText = Nothing
        Me.txtTableNm.TabIndex = 63
        '
        'DataGridView2
        '
        Me.DataGridView2._RayDefaultState = False
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView2.ColHeades.ApplyCustom = True
        Me.DataGridView2.ColHeades.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGridView2.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView2.ColImagesArray = Nothing
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView2.ColumnHeadersHeight = 23
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel2.BooleanFieldToFullRow = False
        ToExcel2.PromptForCompletion = True
        ToExcel2.PromptForSaveFile = False
        ToExcel2.SubTitle = ""
        ToExcel2.Title = ""
        ToExcel2.TransitToFullRow = False
        Me.DataGridView2.ExcelOptions = ToExcel2
        Me.DataGridView2.Location = New System.Drawing.Point(547, 353)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter2.DocName = Nothing
        DGVPrinter2.Footer = Nothing
        DGVPrinter2.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.FooterColor = System.Drawing.Color.Black
        DGVPrinter2.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat5.Alignment = System.Drawing.StringAlignment.Center
        StringFormat5.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat5.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat5.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat5.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.FooterFormat = StringFormat5
        DGVPrinter2.FooterFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.FooterSpacing = 0!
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
        StringFormat6.Alignment = System.Drawing.StringAlignment.Far
        StringFormat6.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat6.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat6.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat6.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.PageNumberFormat = StringFormat6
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
        DGVPrinter2.RowHeaderCellDefaultText = ChrW(9)
        DGVPrinter2.RowHeaderCellStyle = Nothing
        DGVPrinter2.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter2.ShowTotalPageNumber = False
        DGVPrinter2.SkipColumns = ""
        DGVPrinter2.SubTitle = Nothing
        DGVPrinter2.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter2.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat7.Alignment = System.Drawing.StringAlignment.Center
        StringFormat7.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat7.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat7.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat7.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.SubTitleFormat = StringFormat7
        DGVPrinter2.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.SubTitleSpacing = 0!
        DGVPrinter2.SummryPanel = Nothing
        DGVPrinter2.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter2.Title = Nothing
        DGVPrinter2.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.TitleColor = System.Drawing.Color.Black
        DGVPrinter2.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat8.Alignment = System.Drawing.StringAlignment.Center
        StringFormat8.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat8.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat8.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat8.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.TitleFormat = StringFormat8
        DGVPrinter2.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.TitleSpacing = 0!
        Me.DataGridView2.PrintOptions = DGVPrinter2
        Me.DataGridView2.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowHeadersWidth = 30
        Me.DataGridView2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView2.RowHeades.HeadersVisible = False
        Me.DataGridView2.RowHeades.HeightResizeable = False
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.ShowRecPosition = Me.Label12
        Me.DataGridView2.Size = New System.Drawing.Size(387, 171)
        Me.DataGridView2.SumColumns = Nothing
        Me.DataGridView2.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView2.TabIndex = 117
        Me.DataGridView2.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView2.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'Label12
        '
        Me.Label12.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label12.Location = New System.Drawing.Point(937, 355)
        Me.Label12.Name = "Label12"
        Me.Label12.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label12.RotateAngle = 90
        Me.Label12.Size = New System.Drawing.Size(15, 66)
        Me.Label12.StatusBarText.StatusBarText = Nothing
        Me.Label12.TabIndex = 145
        Me.Label12.Text = "Target object count"
        '
        'Label1
        '
        Me.Label1.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(544, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(405, 2)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 121
        '
        'Label4
        '
        Me.Label4.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label4.Border.Color = System.Drawing.Color.Black
        Me.Label4.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.FillColor.FillColorA = System.Drawing.Color.Purple
        Me.Label4.FillColor.FillColorB = System.Drawing.Color.Purple
        Me.Label4.FillColor.FillColorC = System.Drawing.Color.DarkMagenta
        Me.Label4.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Yellow
        Me.Label4.Location = New System.Drawing.Point(751, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Opacity.Opacity = 5
        Me.Label4.Opacity.OpacityMode = True
        Me.Label4.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label4.Size = New System.Drawing.Size(181, 24)
        Me.Label4.StatusBarText.StatusBarText = Nothing
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Target Objects: (absent)"
        '
        'Label7
        '
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label7.Location = New System.Drawing.Point(937, 396)
        Me.Label7.Name = "Label7"
        Me.Label7.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label7.RotateAngle = 90
        Me.Label7.Size = New System.Drawing.Size(15, 125)
        Me.Label7.StatusBarText.StatusBarText = Nothing
        Me.Label7.TabIndex = 126
        Me.Label7.Text = "Target Objects"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnLoadObjectsBoth
        '
        Me.btnLoadObjectsBoth.BackColorOfGp = System.Drawing.Color.Aqua
        Me.btnLoadObjectsBoth.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnLoadObjectsBoth.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnLoadObjectsBoth.Corners.All = CType(2, Short)
        Me.btnLoadObjectsBoth.Corners.LowerLeft = CType(2, Short)
        Me.btnLoadObjectsBoth.Corners.LowerRight = CType(2, Short)
        Me.btnLoadObjectsBoth.Corners.UpperLeft = CType(2, Short)
        Me.btnLoadObjectsBoth.Corners.UpperRight = CType(2, Short)
        Me.btnLoadObjectsBoth.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnLoadObjectsBoth.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadObjectsBoth.ForeColor = System.Drawing.Color.White
        Me.btnLoadObjectsBoth.Location = New System.Drawing.Point(545, 46)
        Me.btnLoadObjectsBoth.Name = "btnLoadObjectsBoth"
        Me.btnLoadObjectsBoth.Size = New System.Drawing.Size(113, 25)
        Me.btnLoadObjectsBoth.TabIndex = 127
        Me.btnLoadObjectsBoth.Text = "Load Objects"
        Me.btnLoadObjectsBoth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(570, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 129
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'ListBox5
        '
        Me.ListBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox5.ForeColor = System.Drawing.Color.DarkOrange
        Me.ListBox5.FormattingEnabled = True
        Me.ListBox5.Location = New System.Drawing.Point(26, 558)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New System.Drawing.Size(153, 121)
        Me.ListBox5.TabIndex = 130
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(24, 538)
        Me.Label15.Name = "Label15"
        Me.Label15.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label15.Size = New System.Drawing.Size(68, 11)
        Me.Label15.StatusBarText.StatusBarText = Nothing
        Me.Label15.TabIndex = 131
        Me.Label15.Text = "Miss-match list:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Chocolate
        Me.Label23.Location = New System.Drawing.Point(125, 538)
        Me.Label23.Name = "Label23"
        Me.Label23.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label23.Size = New System.Drawing.Size(38, 11)
        Me.Label23.StatusBarText.StatusBarText = Nothing
        Me.Label23.TabIndex = 132
        Me.Label23.Text = "Count4:"
        '
        'Label8
        '
        Me.Label8.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label8.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(30, 530)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(900, 2)
        Me.Label8.StatusBarText.StatusBarText = Nothing
        Me.Label8.TabIndex = 133
        '
        'ProgressThread1
        '
        Me.ProgressThread1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.ProgressThread1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.ProgressThread1.BackColor = System.Drawing.Color.Transparent
        Me.ProgressThread1.Location = New System.Drawing.Point(556, 595)
        Me.ProgressThread1.Name = "ProgressThread1"
        Me.ProgressThread1.Size = New System.Drawing.Size(370, 50)
        Me.ProgressThread1.TabIndex = 135
        Me.ProgressThread1.TabStop = False
        '
        'btnModiTableStruct
        '
        Me.btnModiTableStruct.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnModiTableStruct.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnModiTableStruct.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnModiTableStruct.Corners.All = CType(2, Short)
        Me.btnModiTableStruct.Corners.LowerLeft = CType(2, Short)
        Me.btnModiTableStruct.Corners.LowerRight = CType(2, Short)
        Me.btnModiTableStruct.Corners.UpperLeft = CType(2, Short)
        Me.btnModiTableStruct.Corners.UpperRight = CType(2, Short)
        Me.btnModiTableStruct.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnModiTableStruct.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModiTableStruct.ForeColor = System.Drawing.Color.Yellow
        Me.btnModiTableStruct.Location = New System.Drawing.Point(567, 651)
        Me.btnModiTableStruct.Name = "btnModiTableStruct"
        Me.btnModiTableStruct.Size = New System.Drawing.Size(155, 27)
        Me.btnModiTableStruct.TabIndex = 136
        Me.btnModiTableStruct.Text = "Modify Table(s) Structure"
        Me.btnModiTableStruct.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnCopyAbsentTables
        '
        Me.btnCopyAbsentTables.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnCopyAbsentTables.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCopyAbsentTables.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCopyAbsentTables.Corners.All = CType(2, Short)
        Me.btnCopyAbsentTables.Corners.LowerLeft = CType(2, Short)
        Me.btnCopyAbsentTables.Corners.LowerRight = CType(2, Short)
        Me.btnCopyAbsentTables.Corners.UpperLeft = CType(2, Short)
        Me.btnCopyAbsentTables.Corners.UpperRight = CType(2, Short)
        Me.btnCopyAbsentTables.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCopyAbsentTables.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyAbsentTables.ForeColor = System.Drawing.Color.Yellow
        Me.btnCopyAbsentTables.Location = New System.Drawing.Point(566, 536)
        Me.btnCopyAbsentTables.Name = "btnCopyAbsentTables"
        Me.btnCopyAbsentTables.Size = New System.Drawing.Size(111, 27)
        Me.btnCopyAbsentTables.TabIndex = 137
        Me.btnCopyAbsentTables.Text = "Copy Abent Table(s)"
        Me.btnCopyAbsentTables.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCopyAbsentTables.Visible = False
        '
        'btnCopyAbsentViews
        '
        Me.btnCopyAbsentViews.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnCopyAbsentViews.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCopyAbsentViews.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCopyAbsentViews.Corners.All = CType(2, Short)
        Me.btnCopyAbsentViews.Corners.LowerLeft = CType(2, Short)
        Me.btnCopyAbsentViews.Corners.LowerRight = CType(2, Short)
        Me.btnCopyAbsentViews.Corners.UpperLeft = CType(2, Short)
        Me.btnCopyAbsentViews.Corners.UpperRight = CType(2, Short)
        Me.btnCopyAbsentViews.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCopyAbsentViews.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyAbsentViews.ForeColor = System.Drawing.Color.Yellow
        Me.btnCopyAbsentViews.Location = New System.Drawing.Point(800, 535)
        Me.btnCopyAbsentViews.Name = "btnCopyAbsentViews"
        Me.btnCopyAbsentViews.Size = New System.Drawing.Size(111, 27)
        Me.btnCopyAbsentViews.TabIndex = 139
        Me.btnCopyAbsentViews.Text = "Copy Abent View(s)"
        Me.btnCopyAbsentViews.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCopyAbsentViews.Visible = False
        '
        'btnDropAllViews
        '
        Me.btnDropAllViews.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnDropAllViews.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDropAllViews.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnDropAllViews.Corners.All = CType(2, Short)
        Me.btnDropAllViews.Corners.LowerLeft = CType(2, Short)
        Me.btnDropAllViews.Corners.LowerRight = CType(2, Short)
        Me.btnDropAllViews.Corners.UpperLeft = CType(2, Short)
        Me.btnDropAllViews.Corners.UpperRight = CType(2, Short)
        Me.btnDropAllViews.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDropAllViews.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDropAllViews.ForeColor = System.Drawing.Color.Yellow
        Me.btnDropAllViews.Location = New System.Drawing.Point(683, 535)
        Me.btnDropAllViews.Name = "btnDropAllViews"
        Me.btnDropAllViews.Size = New System.Drawing.Size(111, 27)
        Me.btnDropAllViews.TabIndex = 140
        Me.btnDropAllViews.Text = "Drop All View(s)"
        Me.btnDropAllViews.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDropAllViews.Visible = False
        '
        'Label11
        '
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.IndianRed
        Me.Label11.Location = New System.Drawing.Point(528, 199)
        Me.Label11.Name = "Label11"
        Me.Label11.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label11.RotateAngle = -90
        Me.Label11.Size = New System.Drawing.Size(15, 125)
        Me.Label11.StatusBarText.StatusBarText = Nothing
        Me.Label11.TabIndex = 142
        Me.Label11.Text = "Absent objects"
        '
        'DataGridView3
        '
        Me.DataGridView3._RayDefaultState = False
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.AllowUserToResizeRows = False
        Me.DataGridView3.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView3.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView3.ColDisplay.CaptionList = "Object,Table,Type"
        Me.DataGridView3.ColDisplay.DisplayList = "name,table_nm,type"
        Me.DataGridView3.ColDisplay.WidthList = "175,100,72"
        Me.DataGridView3.ColHeades.ApplyCustom = True
        Me.DataGridView3.ColHeades.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.DataGridView3.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView3.ColImagesArray = Nothing
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView3.ColumnHeadersHeight = 23
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        ConditionalStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        ConditionalStyle1.BackColorApply = HisabSys.eDGVCondApply.Row
        ConditionalStyle1.Condition = "D"
        ConditionalStyle1.ForeColor = System.Drawing.Color.Empty
        ConditionalStyle1.Text = "DF"
        ConditionalStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ConditionalStyle2.BackColorApply = HisabSys.eDGVCondApply.Row
        ConditionalStyle2.Condition = "FN"
        ConditionalStyle2.ForeColor = System.Drawing.Color.Empty
        ConditionalStyle2.Text = "FN"
        ConditionalStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        ConditionalStyle3.BackColorApply = HisabSys.eDGVCondApply.Row
        ConditionalStyle3.Condition = "P"
        ConditionalStyle3.ForeColor = System.Drawing.Color.Empty
        ConditionalStyle3.Text = "StoredProc"
        ConditionalStyle4.BackColor = System.Drawing.Color.PowderBlue
        ConditionalStyle4.BackColorApply = HisabSys.eDGVCondApply.Row
        ConditionalStyle4.Condition = "U"
        ConditionalStyle4.ForeColor = System.Drawing.Color.Empty
        ConditionalStyle4.Text = "Table"
        ConditionalStyle5.BackColor = System.Drawing.Color.PaleGoldenrod
        ConditionalStyle5.BackColorApply = HisabSys.eDGVCondApply.Row
        ConditionalStyle5.Condition = "V"
        ConditionalStyle5.ForeColor = System.Drawing.Color.Empty
        ConditionalStyle5.Text = "View"
        ConditionColumn1.Conditions.Add(ConditionalStyle1)
        ConditionColumn1.Conditions.Add(ConditionalStyle2)
        ConditionColumn1.Conditions.Add(ConditionalStyle3)
        ConditionColumn1.Conditions.Add(ConditionalStyle4)
        ConditionColumn1.Conditions.Add(ConditionalStyle5)
        ConditionColumn1.FieldName = "type"
        ConditionColumn1.NullStyle.BackColor = System.Drawing.Color.Empty
        ConditionColumn1.NullStyle.Condition = Nothing
        ConditionColumn1.NullStyle.ForeColor = System.Drawing.Color.Empty
        Me.DataGridView3.ColumnsCondition.Add(ConditionColumn1)
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView3.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridView3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel3.BooleanFieldToFullRow = False
        ToExcel3.PromptForCompletion = True
        ToExcel3.PromptForSaveFile = False
        ToExcel3.SubTitle = ""
        ToExcel3.Title = ""
        ToExcel3.TransitToFullRow = False
        Me.DataGridView3.ExcelOptions = ToExcel3
        Me.DataGridView3.Location = New System.Drawing.Point(545, 80)
        Me.DataGridView3.MultiSelect = False
        Me.DataGridView3.Name = "DataGridView3"
        DGVPrinter3.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.ColumnWidth = HisabSys.DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter3.DocName = Nothing
        DGVPrinter3.Footer = Nothing
        DGVPrinter3.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.FooterColor = System.Drawing.Color.Black
        DGVPrinter3.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat9.Alignment = System.Drawing.StringAlignment.Center
        StringFormat9.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat9.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat9.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat9.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.FooterFormat = StringFormat9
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
        StringFormat10.Alignment = System.Drawing.StringAlignment.Far
        StringFormat10.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat10.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat10.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat10.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.PageNumberFormat = StringFormat10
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
        DGVPrinter3.RowHeaderCellDefaultText = ChrW(9)
        DGVPrinter3.RowHeaderCellStyle = Nothing
        DGVPrinter3.RowHeight = HisabSys.DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter3.ShowTotalPageNumber = False
        DGVPrinter3.SkipColumns = ""
        DGVPrinter3.SubTitle = Nothing
        DGVPrinter3.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter3.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat11.Alignment = System.Drawing.StringAlignment.Center
        StringFormat11.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat11.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat11.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat11.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.SubTitleFormat = StringFormat11
        DGVPrinter3.SubTitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.SubTitleSpacing = 0!
        DGVPrinter3.SummryPanel = Nothing
        DGVPrinter3.TableAlignment = HisabSys.DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter3.Title = Nothing
        DGVPrinter3.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.TitleColor = System.Drawing.Color.Black
        DGVPrinter3.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat12.Alignment = System.Drawing.StringAlignment.Center
        StringFormat12.FormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat12.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat12.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat12.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.TitleFormat = StringFormat12
        DGVPrinter3.TitleFormatFlags = CType(((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit) _
                    Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.TitleSpacing = 0!
        Me.DataGridView3.PrintOptions = DGVPrinter3
        Me.DataGridView3.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView3.RowHeadersWidth = 24
        Me.DataGridView3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView3.RowHeades.HeadersWidth = 24
        Me.DataGridView3.RowHeades.HeightResizeable = False
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.ShowRecPosition = Me.Label11
        Me.DataGridView3.Size = New System.Drawing.Size(388, 243)
        Me.DataGridView3.SumColumns = Nothing
        Me.DataGridView3.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView3.TabIndex = 141
        Me.DataGridView3.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView3.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'TxtBox1
        '
        Me.TxtBox1.AutoCompleteCustomSource.AddRange(New String() {"P", "V", "U", "D", "PK", "UQ", "F", "TR", "C", "FN"})
        Me.TxtBox1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.TxtBox1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Location = New System.Drawing.Point(663, 49)
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.Size = New System.Drawing.Size(43, 20)
        Me.TxtBox1.TabIndex = 144
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.My.Resources.Resources.r_ok
        Me.PictureBox1.Location = New System.Drawing.Point(311, 550)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 146
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = Global.My.Resources.Resources.r_cross
        Me.PictureBox2.Location = New System.Drawing.Point(311, 567)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 147
        Me.PictureBox2.TabStop = False
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(189, 537)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(39, 13)
        Me.LabelSp1.TabIndex = 148
        Me.LabelSp1.Text = "Table"
        '
        'LabelSp3
        '
        Me.LabelSp3.AutoSize = True
        Me.LabelSp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp3.Location = New System.Drawing.Point(209, 568)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(95, 13)
        Me.LabelSp3.TabIndex = 149
        Me.LabelSp3.Text = "copies absenties..."
        '
        'txtTargetDb
        '
        Me.txtTargetDb.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTargetDb.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtTargetDb.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTargetDb.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTargetDb.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTargetDb.HintDetails.HintText = "Target Database"
        Me.txtTargetDb.Location = New System.Drawing.Point(351, 47)
        Me.txtTargetDb.Name = "txtTargetDb"
        Me.txtTargetDb.Size = New System.Drawing.Size(107, 22)
        Me.txtTargetDb.StatusBarText.StatusBarText = "Target Database"
        Me.txtTargetDb.TabIndex = 150
        '
        'LabelSp2
        '
        Me.LabelSp2.AutoSize = True
        Me.LabelSp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp2.Location = New System.Drawing.Point(209, 552)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(91, 13)
        Me.LabelSp2.TabIndex = 151
        Me.LabelSp2.Text = "update columns..."
        '
        'LabelSp4
        '
        Me.LabelSp4.AutoSize = True
        Me.LabelSp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp4.Location = New System.Drawing.Point(189, 585)
        Me.LabelSp4.Name = "LabelSp4"
        Me.LabelSp4.Size = New System.Drawing.Size(34, 13)
        Me.LabelSp4.TabIndex = 152
        Me.LabelSp4.Text = "View"
        '
        'LabelSp5
        '
        Me.LabelSp5.AutoSize = True
        Me.LabelSp5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp5.Location = New System.Drawing.Point(209, 602)
        Me.LabelSp5.Name = "LabelSp5"
        Me.LabelSp5.Size = New System.Drawing.Size(89, 13)
        Me.LabelSp5.TabIndex = 154
        Me.LabelSp5.Text = "remove existing..."
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = Global.My.Resources.Resources.r_ok
        Me.PictureBox3.Location = New System.Drawing.Point(311, 600)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 153
        Me.PictureBox3.TabStop = False
        '
        'LabelSp6
        '
        Me.LabelSp6.AutoSize = True
        Me.LabelSp6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp6.Location = New System.Drawing.Point(209, 618)
        Me.LabelSp6.Name = "LabelSp6"
        Me.LabelSp6.Size = New System.Drawing.Size(60, 13)
        Me.LabelSp6.TabIndex = 156
        Me.LabelSp6.Text = "copies all..."
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = Global.My.Resources.Resources.r_cross
        Me.PictureBox4.Location = New System.Drawing.Point(311, 617)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 155
        Me.PictureBox4.TabStop = False
        '
        'LabelSp8
        '
        Me.LabelSp8.AutoSize = True
        Me.LabelSp8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp8.Location = New System.Drawing.Point(209, 648)
        Me.LabelSp8.Name = "LabelSp8"
        Me.LabelSp8.Size = New System.Drawing.Size(89, 13)
        Me.LabelSp8.TabIndex = 159
        Me.LabelSp8.Text = "remove existing..."
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = Global.My.Resources.Resources.r_ok
        Me.PictureBox5.Location = New System.Drawing.Point(311, 646)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 158
        Me.PictureBox5.TabStop = False
        '
        'LabelSp7
        '
        Me.LabelSp7.AutoSize = True
        Me.LabelSp7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp7.Location = New System.Drawing.Point(189, 634)
        Me.LabelSp7.Name = "LabelSp7"
        Me.LabelSp7.Size = New System.Drawing.Size(106, 13)
        Me.LabelSp7.TabIndex = 157
        Me.LabelSp7.Text = "Stored Procedure"
        '
        'LabelSp9
        '
        Me.LabelSp9.AutoSize = True
        Me.LabelSp9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp9.Location = New System.Drawing.Point(209, 665)
        Me.LabelSp9.Name = "LabelSp9"
        Me.LabelSp9.Size = New System.Drawing.Size(60, 13)
        Me.LabelSp9.TabIndex = 161
        Me.LabelSp9.Text = "copies all..."
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = Global.My.Resources.Resources.r_ok
        Me.PictureBox6.Location = New System.Drawing.Point(311, 664)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 160
        Me.PictureBox6.TabStop = False
        '
        'btnActionReport
        '
        Me.btnActionReport.BackColorOfGp = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnActionReport.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnActionReport.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnActionReport.Corners.All = CType(2, Short)
        Me.btnActionReport.Corners.LowerLeft = CType(2, Short)
        Me.btnActionReport.Corners.LowerRight = CType(2, Short)
        Me.btnActionReport.Corners.UpperLeft = CType(2, Short)
        Me.btnActionReport.Corners.UpperRight = CType(2, Short)
        Me.btnActionReport.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnActionReport.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActionReport.ForeColor = System.Drawing.Color.Yellow
        Me.btnActionReport.Location = New System.Drawing.Point(802, 651)
        Me.btnActionReport.Name = "btnActionReport"
        Me.btnActionReport.Size = New System.Drawing.Size(111, 27)
        Me.btnActionReport.TabIndex = 162
        Me.btnActionReport.Text = "Action Report"
        Me.btnActionReport.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMismatchTable
        '
        Me.lblMismatchTable.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.lblMismatchTable.Border.Color = System.Drawing.Color.SaddleBrown
        Me.lblMismatchTable.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblMismatchTable.Corners.All = CType(1, Short)
        Me.lblMismatchTable.Corners.LowerLeft = CType(1, Short)
        Me.lblMismatchTable.Corners.LowerRight = CType(1, Short)
        Me.lblMismatchTable.Corners.UpperLeft = CType(1, Short)
        Me.lblMismatchTable.Corners.UpperRight = CType(1, Short)
        Me.lblMismatchTable.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblMismatchTable.FillColor.FillColorA = System.Drawing.Color.DodgerBlue
        Me.lblMismatchTable.FillColor.FillColorC = System.Drawing.Color.MediumBlue
        Me.lblMismatchTable.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.lblMismatchTable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMismatchTable.ForeColor = System.Drawing.Color.Yellow
        Me.lblMismatchTable.Location = New System.Drawing.Point(26, 534)
        Me.lblMismatchTable.Name = "lblMismatchTable"
        Me.lblMismatchTable.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.lblMismatchTable.Size = New System.Drawing.Size(92, 19)
        Me.lblMismatchTable.StatusBarText.StatusBarText = Nothing
        Me.lblMismatchTable.TabIndex = 163
        Me.lblMismatchTable.Text = "Mismatch Table"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkSeaGreen
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.MouseAnimated = True
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 18)
        Me.Label3.StatusBarText.StatusBarText = "Collate change - Left/Right mouse click"
        Me.Label3.TabIndex = 164
        Me.Label3.Text = "Modify Structure"
        '
        'lblCompanyNm
        '
        Me.lblCompanyNm.AutoSize = True
        Me.lblCompanyNm.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblCompanyNm.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyNm.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblCompanyNm.Location = New System.Drawing.Point(37, 31)
        Me.lblCompanyNm.Name = "lblCompanyNm"
        Me.lblCompanyNm.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.lblCompanyNm.Size = New System.Drawing.Size(38, 11)
        Me.lblCompanyNm.StatusBarText.StatusBarText = Nothing
        Me.lblCompanyNm.TabIndex = 165
        Me.lblCompanyNm.Text = "Count4:"
        '
        'Panel1
        '
        Me.Panel1.Background.FillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Background.FillColor.FillColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Background.FillColor.FillColorC = System.Drawing.Color.Green
        Me.Panel1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel1.Border.ClippedBy = HisabSys.eClipBorder.ByRegion
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.ListBox6)
        Me.Panel1.Controls.Add(Me.ListBox7)
        Me.Panel1.Controls.Add(Me.btnOnOff)
        Me.Panel1.Controls.Add(Me.btnCompareTblStruct)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.ListBox4)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.ListBox3)
        Me.Panel1.Location = New System.Drawing.Point(957, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(674, 602)
        Me.Panel1.TabIndex = 166
        Me.Panel1.Visible = False
        '
        'Label22
        '
        Me.Label22.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label22.Location = New System.Drawing.Point(358, 584)
        Me.Label22.Name = "Label22"
        Me.Label22.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label22.Size = New System.Drawing.Size(62, 15)
        Me.Label22.StatusBarText.StatusBarText = Nothing
        Me.Label22.TabIndex = 140
        Me.Label22.Text = "Count2:"
        '
        'Label18
        '
        Me.Label18.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.IndianRed
        Me.Label18.Location = New System.Drawing.Point(358, 314)
        Me.Label18.Name = "Label18"
        Me.Label18.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label18.Size = New System.Drawing.Size(62, 15)
        Me.Label18.StatusBarText.StatusBarText = Nothing
        Me.Label18.TabIndex = 139
        Me.Label18.Text = "Count1:"
        '
        'ListBox6
        '
        Me.ListBox6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox6.FormattingEnabled = True
        Me.ListBox6.Location = New System.Drawing.Point(359, 75)
        Me.ListBox6.Name = "ListBox6"
        Me.ListBox6.Size = New System.Drawing.Size(304, 238)
        Me.ListBox6.TabIndex = 138
        '
        'ListBox7
        '
        Me.ListBox7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox7.FormattingEnabled = True
        Me.ListBox7.Location = New System.Drawing.Point(358, 344)
        Me.ListBox7.Name = "ListBox7"
        Me.ListBox7.Size = New System.Drawing.Size(304, 238)
        Me.ListBox7.TabIndex = 137
        '
        'btnOnOff
        '
        Me.btnOnOff.BackColor = System.Drawing.Color.White
        Me.btnOnOff.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnOnOff.Border.Color = System.Drawing.Color.DimGray
        Me.btnOnOff.Border.ModeOn = True
        Me.btnOnOff.Corners.All = CType(2, Short)
        Me.btnOnOff.Corners.LowerLeft = CType(2, Short)
        Me.btnOnOff.Corners.LowerRight = CType(2, Short)
        Me.btnOnOff.Corners.UpperLeft = CType(2, Short)
        Me.btnOnOff.Corners.UpperRight = CType(2, Short)
        Me.btnOnOff.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOnOff.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnOnOff.FillColor.FillColorA = System.Drawing.Color.DeepSkyBlue
        Me.btnOnOff.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnOnOff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOnOff.ForeColor = System.Drawing.Color.White
        Me.btnOnOff.Image = Global.My.Resources.Resources.Captions_Close
        Me.btnOnOff.ImageIndex = 0
        Me.btnOnOff.IsClicked = False
        Me.btnOnOff.Location = New System.Drawing.Point(638, 5)
        Me.btnOnOff.Name = "btnOnOff"
        Me.btnOnOff.Shape = HisabSys.ZENVAREX.eShape.Ellipse
        Me.btnOnOff.Size = New System.Drawing.Size(29, 29)
        Me.btnOnOff.Switching.SwitchCaptionMode = True
        Me.btnOnOff.TabIndex = 136
        Me.btnOnOff.Text = " "
        Me.btnOnOff.ToolTipText = "Hide it"
        Me.btnOnOff.UseVisualStyleBackColor = False
        '
        'btnCompareTblStruct
        '
        Me.btnCompareTblStruct.BackColorOfGp = System.Drawing.Color.Aqua
        Me.btnCompareTblStruct.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCompareTblStruct.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCompareTblStruct.Corners.All = CType(2, Short)
        Me.btnCompareTblStruct.Corners.LowerLeft = CType(2, Short)
        Me.btnCompareTblStruct.Corners.LowerRight = CType(2, Short)
        Me.btnCompareTblStruct.Corners.UpperLeft = CType(2, Short)
        Me.btnCompareTblStruct.Corners.UpperRight = CType(2, Short)
        Me.btnCompareTblStruct.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCompareTblStruct.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompareTblStruct.ForeColor = System.Drawing.Color.White
        Me.btnCompareTblStruct.Location = New System.Drawing.Point(27, 12)
        Me.btnCompareTblStruct.Name = "btnCompareTblStruct"
        Me.btnCompareTblStruct.Size = New System.Drawing.Size(135, 25)
        Me.btnCompareTblStruct.TabIndex = 135
        Me.btnCompareTblStruct.Text = "Compare Table Structure"
        '
        'Label2
        '
        Me.Label2.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label2.Border.Color = System.Drawing.Color.Black
        Me.Label2.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.FillColor.FillColorA = System.Drawing.Color.Purple
        Me.Label2.FillColor.FillColorB = System.Drawing.Color.Purple
        Me.Label2.FillColor.FillColorC = System.Drawing.Color.DarkMagenta
        Me.Label2.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Yellow
        Me.Label2.Location = New System.Drawing.Point(24, 317)
        Me.Label2.Name = "Label2"
        Me.Label2.Opacity.Opacity = 5
        Me.Label2.Opacity.OpacityMode = True
        Me.Label2.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label2.Size = New System.Drawing.Size(136, 24)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 134
        Me.Label2.Text = "Target Table:"
        '
        'Label5
        '
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label5.Location = New System.Drawing.Point(9, 519)
        Me.Label5.Name = "Label5"
        Me.Label5.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label5.RotateAngle = -90
        Me.Label5.Size = New System.Drawing.Size(15, 62)
        Me.Label5.StatusBarText.StatusBarText = Nothing
        Me.Label5.TabIndex = 133
        Me.Label5.Text = "Count2:"
        '
        'ListBox4
        '
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.Location = New System.Drawing.Point(26, 344)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(326, 238)
        Me.ListBox4.TabIndex = 132
        '
        'Label13
        '
        Me.Label13.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label13.Border.Color = System.Drawing.Color.SaddleBrown
        Me.Label13.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.Label13.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label13.FillColor.FillColorA = System.Drawing.Color.PaleVioletRed
        Me.Label13.FillColor.FillColorB = System.Drawing.Color.Crimson
        Me.Label13.FillColor.FillColorC = System.Drawing.Color.Firebrick
        Me.Label13.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Yellow
        Me.Label13.Location = New System.Drawing.Point(26, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label13.Size = New System.Drawing.Size(136, 24)
        Me.Label13.StatusBarText.StatusBarText = Nothing
        Me.Label13.TabIndex = 131
        Me.Label13.Text = "Source Table:"
        '
        'Label14
        '
        Me.Label14.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.IndianRed
        Me.Label14.Location = New System.Drawing.Point(9, 249)
        Me.Label14.Name = "Label14"
        Me.Label14.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label14.RotateAngle = -90
        Me.Label14.Size = New System.Drawing.Size(15, 62)
        Me.Label14.StatusBarText.StatusBarText = Nothing
        Me.Label14.TabIndex = 130
        Me.Label14.Text = "Count1:"
        '
        'ListBox3
        '
        Me.ListBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Location = New System.Drawing.Point(27, 75)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(326, 238)
        Me.ListBox3.TabIndex = 129
        '
        'Label24
        '
        Me.Label24.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label24.FillColor.FillColorA = System.Drawing.Color.PaleVioletRed
        Me.Label24.FillColor.FillColorB = System.Drawing.Color.Crimson
        Me.Label24.FillColor.FillColorC = System.Drawing.Color.Firebrick
        Me.Label24.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Yellow
        Me.Label24.Location = New System.Drawing.Point(35, 331)
        Me.Label24.Name = "Label24"
        Me.Label24.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label24.Size = New System.Drawing.Size(181, 20)
        Me.Label24.StatusBarText.StatusBarText = Nothing
        Me.Label24.TabIndex = 167
        Me.Label24.Text = "Source Objects: (existed)"
        '
        'Label25
        '
        Me.Label25.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label25.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label25.FillColor.FillColorA = System.Drawing.Color.Purple
        Me.Label25.FillColor.FillColorB = System.Drawing.Color.Purple
        Me.Label25.FillColor.FillColorC = System.Drawing.Color.DarkMagenta
        Me.Label25.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Yellow
        Me.Label25.Location = New System.Drawing.Point(751, 331)
        Me.Label25.Name = "Label25"
        Me.Label25.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label25.Size = New System.Drawing.Size(181, 20)
        Me.Label25.StatusBarText.StatusBarText = Nothing
        Me.Label25.TabIndex = 168
        Me.Label25.Text = "Target Objects: (existed)"
        '
        'Label9
        '
        Me.Label9.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label9.Border.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Border.Thick = 2
        Me.Label9.Corners.All = CType(8, Short)
        Me.Label9.Corners.LowerLeft = CType(8, Short)
        Me.Label9.Corners.LowerRight = CType(8, Short)
        Me.Label9.Corners.UpperLeft = CType(8, Short)
        Me.Label9.Corners.UpperRight = CType(8, Short)
        Me.Label9.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(7, 532)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 23)
        Me.Label9.TabIndex = 169
        Me.Label9.Text = "1"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label10.Border.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Border.Thick = 2
        Me.Label10.Corners.All = CType(8, Short)
        Me.Label10.Corners.LowerLeft = CType(8, Short)
        Me.Label10.Corners.LowerRight = CType(8, Short)
        Me.Label10.Corners.UpperLeft = CType(8, Short)
        Me.Label10.Corners.UpperRight = CType(8, Short)
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(522, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 23)
        Me.Label10.TabIndex = 170
        Me.Label10.Text = "2"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label26.Border.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Border.Thick = 2
        Me.Label26.Corners.All = CType(8, Short)
        Me.Label26.Corners.LowerLeft = CType(8, Short)
        Me.Label26.Corners.LowerRight = CType(8, Short)
        Me.Label26.Corners.UpperLeft = CType(8, Short)
        Me.Label26.Corners.UpperRight = CType(8, Short)
        Me.Label26.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(545, 652)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(18, 23)
        Me.Label26.TabIndex = 171
        Me.Label26.Text = "3"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmTableCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(1000, 697)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblCompanyNm)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblMismatchTable)
        Me.Controls.Add(Me.btnActionReport)
        Me.Controls.Add(Me.LabelSp9)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.LabelSp8)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.LabelSp7)
        Me.Controls.Add(Me.LabelSp6)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.LabelSp5)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.LabelSp4)
        Me.Controls.Add(Me.LabelSp2)
        Me.Controls.Add(Me.txtTargetDb)
        Me.Controls.Add(Me.LabelSp3)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.DataGridView3)
        Me.Controls.Add(Me.btnDropAllViews)
        Me.Controls.Add(Me.btnCopyAbsentViews)
        Me.Controls.Add(Me.btnCopyAbsentTables)
        Me.Controls.Add(Me.btnModiTableStruct)
        Me.Controls.Add(Me.ProgressThread1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ListBox5)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnLoadObjectsBoth)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblTableNm)
        Me.Controls.Add(Me.txtTableNm)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label25)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTableCompare"
        Me.Opacity = 1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Table Compare"
        Me.Controls.SetChildIndex(Me.Label25, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Controls.SetChildIndex(Me.ListBox2, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.Label21, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.txtTableNm, 0)
        Me.Controls.SetChildIndex(Me.lblTableNm, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.DataGridView2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.btnLoadObjectsBoth, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.Label23, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.ListBox5, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.ProgressThread1, 0)
        Me.Controls.SetChildIndex(Me.btnModiTableStruct, 0)
        Me.Controls.SetChildIndex(Me.btnCopyAbsentTables, 0)
        Me.Controls.SetChildIndex(Me.btnCopyAbsentViews, 0)
        Me.Controls.SetChildIndex(Me.btnDropAllViews, 0)
        Me.Controls.SetChildIndex(Me.DataGridView3, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.TxtBox1, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.PictureBox2, 0)
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        Me.Controls.SetChildIndex(Me.LabelSp3, 0)
        Me.Controls.SetChildIndex(Me.txtTargetDb, 0)
        Me.Controls.SetChildIndex(Me.LabelSp2, 0)
        Me.Controls.SetChildIndex(Me.LabelSp4, 0)
        Me.Controls.SetChildIndex(Me.PictureBox3, 0)
        Me.Controls.SetChildIndex(Me.LabelSp5, 0)
        Me.Controls.SetChildIndex(Me.PictureBox4, 0)
        Me.Controls.SetChildIndex(Me.LabelSp6, 0)
        Me.Controls.SetChildIndex(Me.LabelSp7, 0)
        Me.Controls.SetChildIndex(Me.PictureBox5, 0)
        Me.Controls.SetChildIndex(Me.LabelSp8, 0)
        Me.Controls.SetChildIndex(Me.PictureBox6, 0)
        Me.Controls.SetChildIndex(Me.LabelSp9, 0)
        Me.Controls.SetChildIndex(Me.btnActionReport, 0)
        Me.Controls.SetChildIndex(Me.lblMismatchTable, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.lblCompanyNm, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Label24, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label26, 0)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label21 As HisabSys.Controls.Label
    Friend WithEvents Label20 As HisabSys.Controls.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents Label19 As HisabSys.Controls.Label
    Friend WithEvents Label17 As HisabSys.Controls.Label
    Friend WithEvents Label16 As HisabSys.Controls.Label
    Friend WithEvents lblTableNm As HisabSys.Controls.Label
    Friend WithEvents txtTableNm As HisabSys.Controls.TxtBox
    Friend WithEvents DataGridView2 As HisabSys.Controls.DataGridView
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents Label6 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents btnLoadObjectsBoth As HisabSys.Controls.xButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents Label15 As HisabSys.Controls.Label
    Friend WithEvents Label23 As HisabSys.Controls.Label
    Friend WithEvents Label8 As HisabSys.Controls.Label
    Friend WithEvents btnCopyAbsentTables As HisabSys.Controls.xButton
    Friend WithEvents btnCopyAbsentViews As HisabSys.Controls.xButton
    Friend WithEvents btnDropAllViews As HisabSys.Controls.xButton
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents DataGridView3 As HisabSys.Controls.DataGridView
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents Label12 As HisabSys.Controls.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTargetDb As HisabSys.Controls.TxtBoxHint
    Friend WithEvents LabelSp2 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp4 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp5 As HisabSys.Controls.LabelSp
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSp6 As HisabSys.Controls.LabelSp
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSp8 As HisabSys.Controls.LabelSp
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSp7 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp9 As HisabSys.Controls.LabelSp
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents btnActionReport As HisabSys.Controls.xButton
    Friend WithEvents lblMismatchTable As HisabSys.Controls.Label
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents lblCompanyNm As HisabSys.Controls.Label
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents btnCompareTblStruct As HisabSys.Controls.xButton
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As HisabSys.Controls.Label
    Friend WithEvents Label14 As HisabSys.Controls.Label
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents btnOnOff As HisabSys.Controls.CButton
    Friend WithEvents ListBox7 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox6 As System.Windows.Forms.ListBox
    Friend WithEvents Label22 As HisabSys.Controls.Label
    Friend WithEvents Label18 As HisabSys.Controls.Label
    Public WithEvents ProgressThread1 As ProgressThread
    Public WithEvents btnModiTableStruct As HisabSys.Controls.xButton
    Friend WithEvents Label24 As HisabSys.Controls.Label
    Friend WithEvents Label25 As HisabSys.Controls.Label
    Friend WithEvents Label9 As HisabSys.Controls.Label
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents Label26 As HisabSys.Controls.Label


End Class
End Namespace
