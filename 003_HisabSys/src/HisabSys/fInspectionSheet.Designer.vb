Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fInspectionSheet
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            bs1.Dispose()
            bs2.Dispose()
            bs3.Dispose()
            bs4.Dispose()
            bs5.Dispose()
            If Not imgSmallList1 Is Nothing Then imgSmallList1.Dispose()
            If Not imgLargeList2 Is Nothing Then imgLargeList2.Dispose()
        End If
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
        Dim ToExcel1 As ZENVAREX.ToExcel = New ZENVAREX.ToExcel()
        Dim DGVPrinter1 As DGVPrinterHelper.DGVPrinter = New DGVPrinterHelper.DGVPrinter()
        Dim StringFormat1 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat2 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat3 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat4 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ConditionColumn1 As DGV.ConditionColumn = New DGV.ConditionColumn()
        Dim ConditionalStyle1 As DGV.ConditionalStyle = New DGV.ConditionalStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel2 As ZENVAREX.ToExcel = New ZENVAREX.ToExcel()
        Dim DGVPrinter2 As DGVPrinterHelper.DGVPrinter = New DGVPrinterHelper.DGVPrinter()
        Dim StringFormat5 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat6 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat7 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat8 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel3 As ZENVAREX.ToExcel = New ZENVAREX.ToExcel()
        Dim DGVPrinter3 As DGVPrinterHelper.DGVPrinter = New DGVPrinterHelper.DGVPrinter()
        Dim StringFormat9 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat10 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat11 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat12 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel4 As ZENVAREX.ToExcel = New ZENVAREX.ToExcel()
        Dim DGVPrinter4 As DGVPrinterHelper.DGVPrinter = New DGVPrinterHelper.DGVPrinter()
        Dim StringFormat13 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat14 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat15 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat16 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ToExcel5 As ZENVAREX.ToExcel = New ZENVAREX.ToExcel()
        Dim DGVPrinter5 As DGVPrinterHelper.DGVPrinter = New DGVPrinterHelper.DGVPrinter()
        Dim StringFormat17 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat18 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat19 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim StringFormat20 As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Reports", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("SystemData", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("tDocuTbl")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"WinTable"}, -1, System.Drawing.Color.SeaGreen, System.Drawing.Color.Empty, Nothing)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SystemData.Master")
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Reports", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("SystemData", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SystemData.Master")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"tDocuTbl", "zenvarex"}, -1)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("WinTable")
        Dim ListViewGroup5 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Reports", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup6 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("SystemData", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SystemData.Master")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"tDocuTbl"}, -1, System.Drawing.Color.ForestGreen, System.Drawing.Color.Empty, Nothing)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("WinTable")
        Dim ListViewGroup7 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Reports", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup8 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("SystemData", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SystemData.Master")
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"tDocuTbl"}, -1, System.Drawing.Color.ForestGreen, System.Drawing.Color.Empty, Nothing)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("WinTable")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fInspectionSheet))
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.TbControl1 = New HisabSys.Controls.TbControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.LabelSp5 = New HisabSys.Controls.LabelSp()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridView2 = New HisabSys.Controls.DataGridView()
        Me.LabelSp6 = New HisabSys.Controls.LabelSp()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DataGridView3 = New HisabSys.Controls.DataGridView()
        Me.LabelSp9 = New HisabSys.Controls.LabelSp()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.DataGridView4 = New HisabSys.Controls.DataGridView()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.DataGridView5 = New HisabSys.Controls.DataGridView()
        Me.LabelSp10 = New HisabSys.Controls.LabelSp()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Cbo2 = New HisabSys.Controls.Cbo()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ChkBox9 = New HisabSys.Controls.ChkBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnLoadDatasourceTable = New HisabSys.Controls.CButton()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.LabelSp13 = New HisabSys.Controls.LabelSp()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.btnLoadDataTable = New HisabSys.Controls.CButton()
        Me.ChkBox8 = New HisabSys.Controls.ChkBox()
        Me.ChkBox7 = New HisabSys.Controls.ChkBox()
        Me.ChkBox6 = New HisabSys.Controls.ChkBox()
        Me.ChkBox5 = New HisabSys.Controls.ChkBox()
        Me.btnLoadCustomerTable = New HisabSys.Controls.CButton()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.LabelSp2 = New HisabSys.Controls.LabelSp()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChkBox4 = New HisabSys.Controls.ChkBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Cbo1 = New HisabSys.Controls.Cbo()
        Me.btnFillObjs = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New HisabSys.Controls.Label()
        Me.LstView2 = New HisabSys.Controls.LstView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnDataSoueceBs = New System.Windows.Forms.Button()
        Me.LstView1 = New HisabSys.Controls.LstView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnExcel1 = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.LabelSp11 = New HisabSys.Controls.LabelSp()
        Me.LstView3 = New HisabSys.Controls.LstView()
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Switch1 = New HisabSys.Controls.Switch()
        Me.LabelSp8 = New HisabSys.Controls.LabelSp()
        Me.ChkBox3 = New HisabSys.Controls.ChkBox()
        Me.ChkBox2 = New HisabSys.Controls.ChkBox()
        Me.ChkBox1 = New HisabSys.Controls.ChkBox()
        Me.LabelSp4 = New HisabSys.Controls.LabelSp()
        Me.LabelSp3 = New HisabSys.Controls.LabelSp()
        Me.LabelSp7 = New HisabSys.Controls.LabelSp()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelSp12 = New HisabSys.Controls.LabelSp()
        Me.TbControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSp1
        '
        Me.LabelSp1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSp1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelSp1.Location = New System.Drawing.Point(0, 0)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(1180, 32)
        Me.LabelSp1.TabIndex = 4
        Me.LabelSp1.Text = "LabelSp1"
        Me.LabelSp1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelSp1.Tooltip.ModeOn = True
        Me.LabelSp1.Tooltip.Text = "Open the export folder for excel"
        Me.LabelSp1.TooltipOn = True
        Me.LabelSp1.TooltipText = "Open the export folder for excel"
        '
        'TbControl1
        '
        Me.TbControl1.Controls.Add(Me.TabPage1)
        Me.TbControl1.Controls.Add(Me.TabPage2)
        Me.TbControl1.Controls.Add(Me.TabPage3)
        Me.TbControl1.Controls.Add(Me.TabPage4)
        Me.TbControl1.Controls.Add(Me.TabPage5)
        Me.TbControl1.Controls.Add(Me.TabPage6)
        Me.TbControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TbControl1.HotTrack = True
        Me.TbControl1.Location = New System.Drawing.Point(0, 0)
        Me.TbControl1.Name = "TbControl1"
        Me.TbControl1.SelectedIndex = 0
        Me.TbControl1.Size = New System.Drawing.Size(946, 625)
        Me.TbControl1.TabBackColor = System.Drawing.Color.Empty
        Me.TbControl1.TabIndex = 5
        Me.TbControl1.TabSelectdForeColor = System.Drawing.Color.Empty
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(938, 596)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Properties"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1._RayDefaultState = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView1.AlternatingRowOn = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColHeades.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView1.ColHeades.HeadersHeight = 18
        Me.DataGridView1.ColImagesArray = Nothing
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel1.BooleanFieldToFullRow = False
        ToExcel1.PromptForCompletion = True
        ToExcel1.PromptForSaveFile = False
        ToExcel1.SubTitle = ""
        ToExcel1.Title = ""
        ToExcel1.TransitToFullRow = False
        Me.DataGridView1.ExcelOptions = ToExcel1
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        DGVPrinter1.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter1.DocName = Nothing
        DGVPrinter1.Footer = Nothing
        DGVPrinter1.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.FooterColor = System.Drawing.Color.Black
        DGVPrinter1.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat1.Alignment = System.Drawing.StringAlignment.Center
        StringFormat1.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat1.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat1.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.FooterFormat = StringFormat1
        DGVPrinter1.FooterFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.FooterSpacing = 0.0!
        DGVPrinter1.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter1.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter1.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.NoClip Or System.Drawing.StringFormatFlags.LineLimit), System.Drawing.StringFormatFlags)
        DGVPrinter1.HeaderColorCustom = False
        DGVPrinter1.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter1.KeepRowsTogether = True
        DGVPrinter1.Owner = Nothing
        DGVPrinter1.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter1.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter1.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat2.Alignment = System.Drawing.StringAlignment.Far
        StringFormat2.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat2.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat2.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat2.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.PageNumberFormat = StringFormat2
        DGVPrinter1.PageNumberFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.PageNumberInHeader = False
        DGVPrinter1.PageNumberOnSeparateLine = False
        DGVPrinter1.PageNumbers = True
        DGVPrinter1.PageSeparator = " of "
        DGVPrinter1.PageText = "Page "
        DGVPrinter1.PartText = " - Part "
        DGVPrinter1.PorportionalColumns = False
        DGVPrinter1.PreviewDialog = Nothing
        DGVPrinter1.PreviewDialogIcon = Nothing
        DGVPrinter1.PreviewPages = ePreviewPages.OnePage
        DGVPrinter1.PreviewZoom = ePreviewZoom.z100
        DGVPrinter1.PrintColumnHeaders = Nothing
        DGVPrinter1.PrinterName = Nothing
        DGVPrinter1.PrintFooter = True
        DGVPrinter1.PrintHeader = True
        DGVPrinter1.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter1.PrintPreviewZoom = 1.0R
        DGVPrinter1.PrintRowHeaders = New Global.System.Nullable(Of Boolean)(False)
        DGVPrinter1.PrintSummary = False
        DGVPrinter1.RowHeaderCellDefaultText = "" & Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter1.RowHeaderCellStyle = Nothing
        DGVPrinter1.RowHeight = DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter1.ShowTotalPageNumber = False
        DGVPrinter1.SkipColumns = ""
        DGVPrinter1.SubTitle = Nothing
        DGVPrinter1.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter1.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat3.Alignment = System.Drawing.StringAlignment.Center
        StringFormat3.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat3.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat3.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat3.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.SubTitleFormat = StringFormat3
        DGVPrinter1.SubTitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.SubTitleSpacing = 0.0!
        DGVPrinter1.SummryPanel = Nothing
        DGVPrinter1.TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter1.Title = Nothing
        DGVPrinter1.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter1.TitleColor = System.Drawing.Color.Black
        DGVPrinter1.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat4.Alignment = System.Drawing.StringAlignment.Center
        StringFormat4.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat4.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat4.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat4.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter1.TitleFormat = StringFormat4
        DGVPrinter1.TitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter1.TitleSpacing = 0.0!
        Me.DataGridView1.PrintOptions = DGVPrinter1
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.DataGridView1.ShowRecPosition = Me.LabelSp5
        Me.DataGridView1.Size = New System.Drawing.Size(932, 590)
        Me.DataGridView1.SumColumns = Nothing
        Me.DataGridView1.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView1.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'LabelSp5
        '
        Me.LabelSp5.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp5.Location = New System.Drawing.Point(21, 78)
        Me.LabelSp5.Name = "LabelSp5"
        Me.LabelSp5.Size = New System.Drawing.Size(105, 16)
        Me.LabelSp5.TabIndex = 10
        Me.LabelSp5.Text = "counter"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(938, 596)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Methods/Functions"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2._RayDefaultState = False
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView2.AlternatingRowOn = True
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView2.ColDisplay.WrapModeList = "Description"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColHeades.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView2.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView2.ColHeades.HeadersHeight = 18
        Me.DataGridView2.ColImagesArray = Nothing
        Me.DataGridView2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView2.ColumnHeadersHeight = 4
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ConditionalStyle1.BackColor = System.Drawing.Color.Empty
        ConditionalStyle1.Condition = "Public"
        ConditionalStyle1.ForeColor = System.Drawing.Color.Empty
        ConditionColumn1.Conditions.Add(ConditionalStyle1)
        ConditionColumn1.FieldName = "scope"
        ConditionColumn1.NullStyle.BackColor = System.Drawing.Color.Empty
        ConditionColumn1.NullStyle.Condition = Nothing
        ConditionColumn1.NullStyle.ForeColor = System.Drawing.Color.Empty
        Me.DataGridView2.ColumnsCondition.Add(ConditionColumn1)
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel2.BooleanFieldToFullRow = False
        ToExcel2.PromptForCompletion = True
        ToExcel2.PromptForSaveFile = False
        ToExcel2.SubTitle = ""
        ToExcel2.Title = ""
        ToExcel2.TransitToFullRow = False
        Me.DataGridView2.ExcelOptions = ToExcel2
        Me.DataGridView2.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        DGVPrinter2.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter2.DocName = Nothing
        DGVPrinter2.Footer = Nothing
        DGVPrinter2.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.FooterColor = System.Drawing.Color.Black
        DGVPrinter2.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat5.Alignment = System.Drawing.StringAlignment.Center
        StringFormat5.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat5.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat5.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat5.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.FooterFormat = StringFormat5
        DGVPrinter2.FooterFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.FooterSpacing = 0.0!
        DGVPrinter2.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter2.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter2.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.NoClip Or System.Drawing.StringFormatFlags.LineLimit), System.Drawing.StringFormatFlags)
        DGVPrinter2.HeaderColorCustom = False
        DGVPrinter2.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter2.KeepRowsTogether = True
        DGVPrinter2.Owner = Nothing
        DGVPrinter2.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter2.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter2.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat6.Alignment = System.Drawing.StringAlignment.Far
        StringFormat6.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat6.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat6.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat6.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.PageNumberFormat = StringFormat6
        DGVPrinter2.PageNumberFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.PageNumberInHeader = False
        DGVPrinter2.PageNumberOnSeparateLine = False
        DGVPrinter2.PageNumbers = True
        DGVPrinter2.PageSeparator = " of "
        DGVPrinter2.PageText = "Page "
        DGVPrinter2.PartText = " - Part "
        DGVPrinter2.PorportionalColumns = False
        DGVPrinter2.PreviewDialog = Nothing
        DGVPrinter2.PreviewDialogIcon = Nothing
        DGVPrinter2.PreviewPages = ePreviewPages.OnePage
        DGVPrinter2.PreviewZoom = ePreviewZoom.z100
        DGVPrinter2.PrintColumnHeaders = Nothing
        DGVPrinter2.PrinterName = Nothing
        DGVPrinter2.PrintFooter = True
        DGVPrinter2.PrintHeader = True
        DGVPrinter2.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter2.PrintPreviewZoom = 1.0R
        DGVPrinter2.PrintRowHeaders = New Global.System.Nullable(Of Boolean)(False)
        DGVPrinter2.PrintSummary = False
        DGVPrinter2.RowHeaderCellDefaultText = "" & Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter2.RowHeaderCellStyle = Nothing
        DGVPrinter2.RowHeight = DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter2.ShowTotalPageNumber = False
        DGVPrinter2.SkipColumns = ""
        DGVPrinter2.SubTitle = Nothing
        DGVPrinter2.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter2.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat7.Alignment = System.Drawing.StringAlignment.Center
        StringFormat7.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat7.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat7.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat7.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.SubTitleFormat = StringFormat7
        DGVPrinter2.SubTitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.SubTitleSpacing = 0.0!
        DGVPrinter2.SummryPanel = Nothing
        DGVPrinter2.TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter2.Title = Nothing
        DGVPrinter2.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter2.TitleColor = System.Drawing.Color.Black
        DGVPrinter2.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat8.Alignment = System.Drawing.StringAlignment.Center
        StringFormat8.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat8.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat8.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat8.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter2.TitleFormat = StringFormat8
        DGVPrinter2.TitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter2.TitleSpacing = 0.0!
        Me.DataGridView2.PrintOptions = DGVPrinter2
        Me.DataGridView2.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.DataGridView2.ShowRecPosition = Me.LabelSp6
        Me.DataGridView2.Size = New System.Drawing.Size(932, 590)
        Me.DataGridView2.SumColumns = Nothing
        Me.DataGridView2.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView2.TabIndex = 1
        Me.DataGridView2.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView2.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'LabelSp6
        '
        Me.LabelSp6.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp6.Location = New System.Drawing.Point(19, 127)
        Me.LabelSp6.Name = "LabelSp6"
        Me.LabelSp6.Size = New System.Drawing.Size(105, 16)
        Me.LabelSp6.TabIndex = 11
        Me.LabelSp6.Text = "counter"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.DataGridView3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(938, 596)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Events"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'DataGridView3
        '
        Me.DataGridView3._RayDefaultState = False
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.AllowUserToResizeRows = False
        Me.DataGridView3.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView3.AlternatingRowOn = True
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView3.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView3.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView3.BackgroundColor = System.Drawing.Color.PowderBlue
        Me.DataGridView3.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.ColHeades.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView3.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView3.ColHeades.HeadersHeight = 18
        Me.DataGridView3.ColImagesArray = Nothing
        Me.DataGridView3.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView3.ColumnHeadersHeight = 4
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView3.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel3.BooleanFieldToFullRow = False
        ToExcel3.PromptForCompletion = True
        ToExcel3.PromptForSaveFile = False
        ToExcel3.SubTitle = ""
        ToExcel3.Title = ""
        ToExcel3.TransitToFullRow = False
        Me.DataGridView3.ExcelOptions = ToExcel3
        Me.DataGridView3.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView3.MultiSelect = False
        Me.DataGridView3.Name = "DataGridView3"
        DGVPrinter3.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter3.DocName = Nothing
        DGVPrinter3.Footer = Nothing
        DGVPrinter3.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.FooterColor = System.Drawing.Color.Black
        DGVPrinter3.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat9.Alignment = System.Drawing.StringAlignment.Center
        StringFormat9.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat9.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat9.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat9.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.FooterFormat = StringFormat9
        DGVPrinter3.FooterFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.FooterSpacing = 0.0!
        DGVPrinter3.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter3.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter3.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.NoClip Or System.Drawing.StringFormatFlags.LineLimit), System.Drawing.StringFormatFlags)
        DGVPrinter3.HeaderColorCustom = False
        DGVPrinter3.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter3.KeepRowsTogether = True
        DGVPrinter3.Owner = Nothing
        DGVPrinter3.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter3.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter3.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat10.Alignment = System.Drawing.StringAlignment.Far
        StringFormat10.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat10.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat10.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat10.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.PageNumberFormat = StringFormat10
        DGVPrinter3.PageNumberFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.PageNumberInHeader = False
        DGVPrinter3.PageNumberOnSeparateLine = False
        DGVPrinter3.PageNumbers = True
        DGVPrinter3.PageSeparator = " of "
        DGVPrinter3.PageText = "Page "
        DGVPrinter3.PartText = " - Part "
        DGVPrinter3.PorportionalColumns = False
        DGVPrinter3.PreviewDialog = Nothing
        DGVPrinter3.PreviewDialogIcon = Nothing
        DGVPrinter3.PreviewPages = ePreviewPages.OnePage
        DGVPrinter3.PreviewZoom = ePreviewZoom.z100
        DGVPrinter3.PrintColumnHeaders = Nothing
        DGVPrinter3.PrinterName = Nothing
        DGVPrinter3.PrintFooter = True
        DGVPrinter3.PrintHeader = True
        DGVPrinter3.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter3.PrintPreviewZoom = 1.0R
        DGVPrinter3.PrintRowHeaders = New Global.System.Nullable(Of Boolean)(False)
        DGVPrinter3.PrintSummary = False
        DGVPrinter3.RowHeaderCellDefaultText = "" & Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter3.RowHeaderCellStyle = Nothing
        DGVPrinter3.RowHeight = DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter3.ShowTotalPageNumber = False
        DGVPrinter3.SkipColumns = ""
        DGVPrinter3.SubTitle = Nothing
        DGVPrinter3.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter3.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat11.Alignment = System.Drawing.StringAlignment.Center
        StringFormat11.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat11.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat11.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat11.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.SubTitleFormat = StringFormat11
        DGVPrinter3.SubTitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.SubTitleSpacing = 0.0!
        DGVPrinter3.SummryPanel = Nothing
        DGVPrinter3.TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter3.Title = Nothing
        DGVPrinter3.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter3.TitleColor = System.Drawing.Color.Black
        DGVPrinter3.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat12.Alignment = System.Drawing.StringAlignment.Center
        StringFormat12.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat12.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat12.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat12.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter3.TitleFormat = StringFormat12
        DGVPrinter3.TitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter3.TitleSpacing = 0.0!
        Me.DataGridView3.PrintOptions = DGVPrinter3
        Me.DataGridView3.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView3.RowHeadersVisible = False
        Me.DataGridView3.RowHeadersWidth = 30
        Me.DataGridView3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView3.RowHeades.HeadersVisible = False
        Me.DataGridView3.RowHeades.HeightResizeable = False
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.ShowRecPosition = Me.LabelSp9
        Me.DataGridView3.Size = New System.Drawing.Size(938, 596)
        Me.DataGridView3.SumColumns = Nothing
        Me.DataGridView3.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView3.TabIndex = 2
        Me.DataGridView3.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView3.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'LabelSp9
        '
        Me.LabelSp9.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp9.Location = New System.Drawing.Point(156, 127)
        Me.LabelSp9.Name = "LabelSp9"
        Me.LabelSp9.Size = New System.Drawing.Size(65, 16)
        Me.LabelSp9.TabIndex = 18
        Me.LabelSp9.Text = "counter"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DataGridView4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(938, 596)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Constructors"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DataGridView4
        '
        Me.DataGridView4._RayDefaultState = False
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.AllowUserToResizeRows = False
        Me.DataGridView4.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView4.AlternatingRowOn = True
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView4.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView4.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView4.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView4.ColHeades.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridView4.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView4.ColHeades.HeadersHeight = 18
        Me.DataGridView4.ColImagesArray = Nothing
        Me.DataGridView4.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView4.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridView4.ColumnHeadersHeight = 4
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView4.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel4.BooleanFieldToFullRow = False
        ToExcel4.PromptForCompletion = True
        ToExcel4.PromptForSaveFile = False
        ToExcel4.SubTitle = ""
        ToExcel4.Title = ""
        ToExcel4.TransitToFullRow = False
        Me.DataGridView4.ExcelOptions = ToExcel4
        Me.DataGridView4.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView4.MultiSelect = False
        Me.DataGridView4.Name = "DataGridView4"
        DGVPrinter4.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter4.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter4.DocName = Nothing
        DGVPrinter4.Footer = Nothing
        DGVPrinter4.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter4.FooterColor = System.Drawing.Color.Black
        DGVPrinter4.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat13.Alignment = System.Drawing.StringAlignment.Center
        StringFormat13.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat13.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat13.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat13.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.FooterFormat = StringFormat13
        DGVPrinter4.FooterFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.FooterSpacing = 0.0!
        DGVPrinter4.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter4.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter4.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.NoClip Or System.Drawing.StringFormatFlags.LineLimit), System.Drawing.StringFormatFlags)
        DGVPrinter4.HeaderColorCustom = False
        DGVPrinter4.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter4.KeepRowsTogether = True
        DGVPrinter4.Owner = Nothing
        DGVPrinter4.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter4.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter4.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat14.Alignment = System.Drawing.StringAlignment.Far
        StringFormat14.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat14.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat14.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat14.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.PageNumberFormat = StringFormat14
        DGVPrinter4.PageNumberFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.PageNumberInHeader = False
        DGVPrinter4.PageNumberOnSeparateLine = False
        DGVPrinter4.PageNumbers = True
        DGVPrinter4.PageSeparator = " of "
        DGVPrinter4.PageText = "Page "
        DGVPrinter4.PartText = " - Part "
        DGVPrinter4.PorportionalColumns = False
        DGVPrinter4.PreviewDialog = Nothing
        DGVPrinter4.PreviewDialogIcon = Nothing
        DGVPrinter4.PreviewPages = ePreviewPages.OnePage
        DGVPrinter4.PreviewZoom = ePreviewZoom.z100
        DGVPrinter4.PrintColumnHeaders = Nothing
        DGVPrinter4.PrinterName = Nothing
        DGVPrinter4.PrintFooter = True
        DGVPrinter4.PrintHeader = True
        DGVPrinter4.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter4.PrintPreviewZoom = 1.0R
        DGVPrinter4.PrintRowHeaders = New Global.System.Nullable(Of Boolean)(False)
        DGVPrinter4.PrintSummary = False
        DGVPrinter4.RowHeaderCellDefaultText = "" & Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter4.RowHeaderCellStyle = Nothing
        DGVPrinter4.RowHeight = DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter4.ShowTotalPageNumber = False
        DGVPrinter4.SkipColumns = ""
        DGVPrinter4.SubTitle = Nothing
        DGVPrinter4.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter4.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter4.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat15.Alignment = System.Drawing.StringAlignment.Center
        StringFormat15.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat15.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat15.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat15.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.SubTitleFormat = StringFormat15
        DGVPrinter4.SubTitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.SubTitleSpacing = 0.0!
        DGVPrinter4.SummryPanel = Nothing
        DGVPrinter4.TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter4.Title = Nothing
        DGVPrinter4.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter4.TitleColor = System.Drawing.Color.Black
        DGVPrinter4.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat16.Alignment = System.Drawing.StringAlignment.Center
        StringFormat16.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat16.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat16.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat16.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter4.TitleFormat = StringFormat16
        DGVPrinter4.TitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter4.TitleSpacing = 0.0!
        Me.DataGridView4.PrintOptions = DGVPrinter4
        Me.DataGridView4.ReadOnly = True
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView4.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridView4.RowHeadersVisible = False
        Me.DataGridView4.RowHeadersWidth = 30
        Me.DataGridView4.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView4.RowHeades.HeadersVisible = False
        Me.DataGridView4.RowHeades.HeightResizeable = False
        Me.DataGridView4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView4.Size = New System.Drawing.Size(938, 596)
        Me.DataGridView4.SumColumns = Nothing
        Me.DataGridView4.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView4.TabIndex = 3
        Me.DataGridView4.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView4.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.DataGridView5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(938, 596)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Fields/Variables"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'DataGridView5
        '
        Me.DataGridView5._RayDefaultState = False
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.AllowUserToDeleteRows = False
        Me.DataGridView5.AllowUserToResizeRows = False
        Me.DataGridView5.AlternateForeColor = System.Drawing.Color.Empty
        Me.DataGridView5.AlternatingRowOn = True
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DataGridView5.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridView5.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView5.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView5.ColHeades.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridView5.ColHeades.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DataGridView5.ColHeades.HeadersHeight = 18
        Me.DataGridView5.ColImagesArray = Nothing
        Me.DataGridView5.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView5.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridView5.ColumnHeadersHeight = 4
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView5.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridView5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView5.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ToExcel5.BooleanFieldToFullRow = False
        ToExcel5.PromptForCompletion = True
        ToExcel5.PromptForSaveFile = False
        ToExcel5.SubTitle = ""
        ToExcel5.Title = ""
        ToExcel5.TransitToFullRow = False
        Me.DataGridView5.ExcelOptions = ToExcel5
        Me.DataGridView5.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView5.MultiSelect = False
        Me.DataGridView5.Name = "DataGridView5"
        DGVPrinter5.CellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter5.CellFormatFlags = CType((System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter5.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.CellWidth
        DGVPrinter5.DocName = Nothing
        DGVPrinter5.Footer = Nothing
        DGVPrinter5.FooterAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter5.FooterColor = System.Drawing.Color.Black
        DGVPrinter5.FooterFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        StringFormat17.Alignment = System.Drawing.StringAlignment.Center
        StringFormat17.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat17.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat17.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat17.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter5.FooterFormat = StringFormat17
        DGVPrinter5.FooterFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter5.FooterSpacing = 0.0!
        DGVPrinter5.HeaderBackColor = System.Drawing.Color.LightGray
        DGVPrinter5.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        DGVPrinter5.HeaderCellFormatFlags = CType((System.Drawing.StringFormatFlags.NoClip Or System.Drawing.StringFormatFlags.LineLimit), System.Drawing.StringFormatFlags)
        DGVPrinter5.HeaderColorCustom = False
        DGVPrinter5.HeaderForeColor = System.Drawing.Color.Maroon
        DGVPrinter5.KeepRowsTogether = True
        DGVPrinter5.Owner = Nothing
        DGVPrinter5.PageNumberAlignment = System.Drawing.StringAlignment.Far
        DGVPrinter5.PageNumberColor = System.Drawing.Color.Black
        DGVPrinter5.PageNumberFont = New System.Drawing.Font("Tahoma", 8.0!)
        StringFormat18.Alignment = System.Drawing.StringAlignment.Far
        StringFormat18.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat18.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat18.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat18.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter5.PageNumberFormat = StringFormat18
        DGVPrinter5.PageNumberFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter5.PageNumberInHeader = False
        DGVPrinter5.PageNumberOnSeparateLine = False
        DGVPrinter5.PageNumbers = True
        DGVPrinter5.PageSeparator = " of "
        DGVPrinter5.PageText = "Page "
        DGVPrinter5.PartText = " - Part "
        DGVPrinter5.PorportionalColumns = False
        DGVPrinter5.PreviewDialog = Nothing
        DGVPrinter5.PreviewDialogIcon = Nothing
        DGVPrinter5.PreviewPages = ePreviewPages.OnePage
        DGVPrinter5.PreviewZoom = ePreviewZoom.z100
        DGVPrinter5.PrintColumnHeaders = Nothing
        DGVPrinter5.PrinterName = Nothing
        DGVPrinter5.PrintFooter = True
        DGVPrinter5.PrintHeader = True
        DGVPrinter5.PrintMargins = New System.Drawing.Printing.Margins(60, 60, 40, 40)
        DGVPrinter5.PrintPreviewZoom = 1.0R
        DGVPrinter5.PrintRowHeaders = New Global.System.Nullable(Of Boolean)(False)
        DGVPrinter5.PrintSummary = False
        DGVPrinter5.RowHeaderCellDefaultText = "" & Global.Microsoft.VisualBasic.ChrW(9)
        DGVPrinter5.RowHeaderCellStyle = Nothing
        DGVPrinter5.RowHeight = DGVPrinterHelper.DGVPrinter.RowHeightSetting.DataHeight
        DGVPrinter5.ShowTotalPageNumber = False
        DGVPrinter5.SkipColumns = ""
        DGVPrinter5.SubTitle = Nothing
        DGVPrinter5.SubTitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter5.SubTitleColor = System.Drawing.Color.Black
        DGVPrinter5.SubTitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        StringFormat19.Alignment = System.Drawing.StringAlignment.Center
        StringFormat19.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat19.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat19.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat19.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter5.SubTitleFormat = StringFormat19
        DGVPrinter5.SubTitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter5.SubTitleSpacing = 0.0!
        DGVPrinter5.SummryPanel = Nothing
        DGVPrinter5.TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.NotSet
        DGVPrinter5.Title = Nothing
        DGVPrinter5.TitleAlignment = System.Drawing.StringAlignment.Center
        DGVPrinter5.TitleColor = System.Drawing.Color.Black
        DGVPrinter5.TitleFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        StringFormat20.Alignment = System.Drawing.StringAlignment.Center
        StringFormat20.FormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        StringFormat20.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        StringFormat20.LineAlignment = System.Drawing.StringAlignment.Center
        StringFormat20.Trimming = System.Drawing.StringTrimming.Word
        DGVPrinter5.TitleFormat = StringFormat20
        DGVPrinter5.TitleFormatFlags = CType((System.Drawing.StringFormatFlags.NoWrap Or System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip), System.Drawing.StringFormatFlags)
        DGVPrinter5.TitleSpacing = 0.0!
        Me.DataGridView5.PrintOptions = DGVPrinter5
        Me.DataGridView5.ReadOnly = True
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView5.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridView5.RowHeadersVisible = False
        Me.DataGridView5.RowHeadersWidth = 30
        Me.DataGridView5.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView5.RowHeades.HeadersVisible = False
        Me.DataGridView5.RowHeades.HeightResizeable = False
        Me.DataGridView5.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView5.ShowRecPosition = Me.LabelSp10
        Me.DataGridView5.Size = New System.Drawing.Size(938, 596)
        Me.DataGridView5.SumColumns = Nothing
        Me.DataGridView5.SummaryManager.SummaryRowBackColor = System.Drawing.Color.Empty
        Me.DataGridView5.TabIndex = 4
        Me.DataGridView5.VisualSeparator.Color1 = System.Drawing.Color.Empty
        Me.DataGridView5.VisualSeparator.Color2 = System.Drawing.Color.Empty
        '
        'LabelSp10
        '
        Me.LabelSp10.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp10.Location = New System.Drawing.Point(156, 145)
        Me.LabelSp10.Name = "LabelSp10"
        Me.LabelSp10.Size = New System.Drawing.Size(65, 16)
        Me.LabelSp10.TabIndex = 61
        Me.LabelSp10.Text = "counter"
        Me.LabelSp10.Tooltip.ModeOn = True
        Me.LabelSp10.Tooltip.Text = "Count of Fields/Variables"
        Me.LabelSp10.TooltipOn = True
        Me.LabelSp10.TooltipText = "Count of Fields/Variables"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Cbo2)
        Me.TabPage6.Controls.Add(Me.ProgressBar1)
        Me.TabPage6.Controls.Add(Me.ChkBox9)
        Me.TabPage6.Controls.Add(Me.Button2)
        Me.TabPage6.Controls.Add(Me.btnLoadDatasourceTable)
        Me.TabPage6.Controls.Add(Me.Button6)
        Me.TabPage6.Controls.Add(Me.LabelSp13)
        Me.TabPage6.Controls.Add(Me.Button11)
        Me.TabPage6.Controls.Add(Me.Button10)
        Me.TabPage6.Controls.Add(Me.Button9)
        Me.TabPage6.Controls.Add(Me.btnLoadDataTable)
        Me.TabPage6.Controls.Add(Me.ChkBox8)
        Me.TabPage6.Controls.Add(Me.ChkBox7)
        Me.TabPage6.Controls.Add(Me.ChkBox6)
        Me.TabPage6.Controls.Add(Me.ChkBox5)
        Me.TabPage6.Controls.Add(Me.btnLoadCustomerTable)
        Me.TabPage6.Controls.Add(Me.Button8)
        Me.TabPage6.Controls.Add(Me.LabelSp2)
        Me.TabPage6.Controls.Add(Me.ListView1)
        Me.TabPage6.Controls.Add(Me.ChkBox4)
        Me.TabPage6.Controls.Add(Me.Button7)
        Me.TabPage6.Controls.Add(Me.Cbo1)
        Me.TabPage6.Controls.Add(Me.btnFillObjs)
        Me.TabPage6.Controls.Add(Me.Button4)
        Me.TabPage6.Controls.Add(Me.ListBox1)
        Me.TabPage6.Controls.Add(Me.Label2)
        Me.TabPage6.Controls.Add(Me.Button3)
        Me.TabPage6.Controls.Add(Me.Label1)
        Me.TabPage6.Controls.Add(Me.LstView2)
        Me.TabPage6.Controls.Add(Me.btnDataSoueceBs)
        Me.TabPage6.Controls.Add(Me.LstView1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(938, 596)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Cbo2
        '
        Me.Cbo2.ColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cbo2.DataFillProperty.Sql = Nothing
        Me.Cbo2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo2.FormattingEnabled = True
        Me.Cbo2.Location = New System.Drawing.Point(394, 421)
        Me.Cbo2.Name = "Cbo2"
        Me.Cbo2.Size = New System.Drawing.Size(121, 24)
        Me.Cbo2.TabIndex = 36
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(225, 36)
        Me.ProgressBar1.MinimumSize = New System.Drawing.Size(50, 8)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(233, 10)
        Me.ProgressBar1.TabIndex = 35
        '
        'ChkBox9
        '
        Me.ChkBox9.AutoSize = True
        Me.ChkBox9.Checked = True
        Me.ChkBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBox9.Enabled = False
        Me.ChkBox9.Location = New System.Drawing.Point(464, 399)
        Me.ChkBox9.Name = "ChkBox9"
        Me.ChkBox9.Size = New System.Drawing.Size(88, 20)
        Me.ChkBox9.TabIndex = 32
        Me.ChkBox9.Text = "Collapsible"
        Me.ChkBox9.TextForNormal = "Collapsible"
        Me.ChkBox9.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(347, 396)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(111, 22)
        Me.Button2.TabIndex = 31
        Me.Button2.Text = "Tggl - Collapsible"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnLoadDatasourceTable
        '
        Me.btnLoadDatasourceTable.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnLoadDatasourceTable.Border.Color = System.Drawing.Color.DimGray
        Me.btnLoadDatasourceTable.Border.ModeOn = True
        Me.btnLoadDatasourceTable.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnLoadDatasourceTable.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnLoadDatasourceTable.FillColor.FillColorA = System.Drawing.Color.PaleGreen
        Me.btnLoadDatasourceTable.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnLoadDatasourceTable.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnLoadDatasourceTable.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnLoadDatasourceTable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadDatasourceTable.ForeColor = System.Drawing.Color.White
        Me.btnLoadDatasourceTable.ImageIndex = 0
        Me.btnLoadDatasourceTable.IsClicked = False
        Me.btnLoadDatasourceTable.Location = New System.Drawing.Point(570, 31)
        Me.btnLoadDatasourceTable.Name = "btnLoadDatasourceTable"
        Me.btnLoadDatasourceTable.Size = New System.Drawing.Size(116, 19)
        Me.btnLoadDatasourceTable.TabIndex = 30
        Me.btnLoadDatasourceTable.Text = "DataSource (t)"
        Me.btnLoadDatasourceTable.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(477, 31)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 20)
        Me.Button6.TabIndex = 29
        Me.Button6.Text = "Sort (e.g)"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.UseVisualStyleBackColor = True
        '
        'LabelSp13
        '
        Me.LabelSp13.AutoSize = True
        Me.LabelSp13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp13.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelSp13.Location = New System.Drawing.Point(848, 2)
        Me.LabelSp13.MouseAnimated = True
        Me.LabelSp13.Name = "LabelSp13"
        Me.LabelSp13.Size = New System.Drawing.Size(79, 13)
        Me.LabelSp13.TabIndex = 28
        Me.LabelSp13.Text = "Cbo1.View (fill)"
        Me.LabelSp13.TextPaintCustom = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(155, 5)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(63, 23)
        Me.Button11.TabIndex = 27
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(748, 5)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(56, 41)
        Me.Button10.TabIndex = 26
        Me.Button10.Text = "IsList Changed"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(690, 5)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(56, 41)
        Me.Button9.TabIndex = 25
        Me.Button9.Text = "AllItems2 Test"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'btnLoadDataTable
        '
        Me.btnLoadDataTable.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnLoadDataTable.Border.Color = System.Drawing.Color.DimGray
        Me.btnLoadDataTable.Border.ModeOn = True
        Me.btnLoadDataTable.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnLoadDataTable.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnLoadDataTable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadDataTable.ForeColor = System.Drawing.Color.White
        Me.btnLoadDataTable.ImageIndex = 0
        Me.btnLoadDataTable.IsClicked = False
        Me.btnLoadDataTable.Location = New System.Drawing.Point(570, 5)
        Me.btnLoadDataTable.Name = "btnLoadDataTable"
        Me.btnLoadDataTable.Size = New System.Drawing.Size(116, 25)
        Me.btnLoadDataTable.TabIndex = 24
        Me.btnLoadDataTable.Text = "Load.DataTable"
        Me.btnLoadDataTable.UseVisualStyleBackColor = True
        '
        'ChkBox8
        '
        Me.ChkBox8.AutoSize = True
        Me.ChkBox8.ForeColor = System.Drawing.Color.SeaGreen
        Me.ChkBox8.Location = New System.Drawing.Point(246, 374)
        Me.ChkBox8.Name = "ChkBox8"
        Me.ChkBox8.Size = New System.Drawing.Size(79, 20)
        Me.ChkBox8.TabIndex = 23
        Me.ChkBox8.Text = "GridLines"
        Me.ChkBox8.TextForNormal = "GridLines"
        Me.ChkBox8.UseVisualStyleBackColor = True
        '
        'ChkBox7
        '
        Me.ChkBox7.AutoSize = True
        Me.ChkBox7.ForeColor = System.Drawing.Color.SeaGreen
        Me.ChkBox7.Location = New System.Drawing.Point(117, 374)
        Me.ChkBox7.Name = "ChkBox7"
        Me.ChkBox7.Size = New System.Drawing.Size(108, 20)
        Me.ChkBox7.TabIndex = 22
        Me.ChkBox7.Text = "Alternate Row"
        Me.ChkBox7.TextForNormal = "Alternate Row"
        Me.ChkBox7.UseVisualStyleBackColor = True
        '
        'ChkBox6
        '
        Me.ChkBox6.AutoSize = True
        Me.ChkBox6.ForeColor = System.Drawing.Color.SeaGreen
        Me.ChkBox6.Location = New System.Drawing.Point(16, 374)
        Me.ChkBox6.Name = "ChkBox6"
        Me.ChkBox6.Size = New System.Drawing.Size(94, 20)
        Me.ChkBox6.TabIndex = 21
        Me.ChkBox6.Text = "CheckBoxes"
        Me.ChkBox6.TextForNormal = "CheckBoxes"
        Me.ChkBox6.UseVisualStyleBackColor = True
        '
        'ChkBox5
        '
        Me.ChkBox5.AutoSize = True
        Me.ChkBox5.Location = New System.Drawing.Point(246, 397)
        Me.ChkBox5.Name = "ChkBox5"
        Me.ChkBox5.Size = New System.Drawing.Size(95, 20)
        Me.ChkBox5.TabIndex = 20
        Me.ChkBox5.Text = "Hot Preview"
        Me.ChkBox5.TextForNormal = "Hot Preview"
        Me.ChkBox5.UseVisualStyleBackColor = True
        '
        'btnLoadCustomerTable
        '
        Me.btnLoadCustomerTable.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnLoadCustomerTable.Border.Color = System.Drawing.Color.DimGray
        Me.btnLoadCustomerTable.Border.ModeOn = True
        Me.btnLoadCustomerTable.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnLoadCustomerTable.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnLoadCustomerTable.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadCustomerTable.ForeColor = System.Drawing.Color.White
        Me.btnLoadCustomerTable.ImageIndex = 0
        Me.btnLoadCustomerTable.IsClicked = False
        Me.btnLoadCustomerTable.Location = New System.Drawing.Point(476, 5)
        Me.btnLoadCustomerTable.Name = "btnLoadCustomerTable"
        Me.btnLoadCustomerTable.Size = New System.Drawing.Size(90, 25)
        Me.btnLoadCustomerTable.TabIndex = 19
        Me.btnLoadCustomerTable.Text = "Load Customer"
        Me.btnLoadCustomerTable.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(385, 5)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 18
        Me.Button8.Text = "All cols"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'LabelSp2
        '
        Me.LabelSp2.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.LabelSp2.Location = New System.Drawing.Point(14, 408)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(216, 16)
        Me.LabelSp2.TabIndex = 15
        Me.LabelSp2.Text = "List of objects:"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6})
        Me.ListView1.GridLines = True
        ListViewGroup1.Header = "Reports"
        ListViewGroup1.Name = "ListViewGroup1"
        ListViewGroup2.Header = "SystemData"
        ListViewGroup2.Name = "ListViewGroup2"
        Me.ListView1.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2})
        Me.ListView1.HideSelection = False
        ListViewItem1.Group = ListViewGroup1
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.Group = ListViewGroup1
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.Group = ListViewGroup2
        ListViewItem3.StateImageIndex = 0
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.ListView1.Location = New System.Drawing.Point(394, 449)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(201, 139)
        Me.ListView1.TabIndex = 15
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Width = 100
        '
        'ChkBox4
        '
        Me.ChkBox4.AutoSize = True
        Me.ChkBox4.Checked = True
        Me.ChkBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBox4.Enabled = False
        Me.ChkBox4.Location = New System.Drawing.Point(464, 374)
        Me.ChkBox4.Name = "ChkBox4"
        Me.ChkBox4.Size = New System.Drawing.Size(93, 20)
        Me.ChkBox4.TabIndex = 13
        Me.ChkBox4.Text = "Customized"
        Me.ChkBox4.TextForNormal = "Customized"
        Me.ChkBox4.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(347, 372)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(111, 22)
        Me.Button7.TabIndex = 12
        Me.Button7.Text = "Toggle - Custom"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Cbo1
        '
        Me.Cbo1.ColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cbo1.DataFillProperty.Sql = Nothing
        Me.Cbo1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo1.FormattingEnabled = True
        Me.Cbo1.Location = New System.Drawing.Point(809, 21)
        Me.Cbo1.Name = "Cbo1"
        Me.Cbo1.Size = New System.Drawing.Size(121, 24)
        Me.Cbo1.TabIndex = 10
        '
        'btnFillObjs
        '
        Me.btnFillObjs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnFillObjs.Location = New System.Drawing.Point(225, 5)
        Me.btnFillObjs.Name = "btnFillObjs"
        Me.btnFillObjs.Size = New System.Drawing.Size(75, 23)
        Me.btnFillObjs.TabIndex = 9
        Me.btnFillObjs.Text = "Fill Objs"
        Me.btnFillObjs.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(521, 423)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "Sort(0)>>"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Items.AddRange(New Object() {"tDocuTbl", "WinTable", "SystemData.Master", "SystemData.Options", "SystemData.HisabStatusBar", "SystemData.MainForm", "SystemData.WallColors", "tWallColor", "SystemData.WallPaper", "tWallPaper", "SystemData.tSysData", "Company.Master", "Company.Period", "Company.Pwd", "Company.Server", "Company.Status", "Company.Dialogs"})
        Me.ListBox1.Location = New System.Drawing.Point(17, 427)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(218, 164)
        Me.ListBox1.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label2.Corners.All = CType(4, Short)
        Me.Label2.Corners.LowerLeft = CType(4, Short)
        Me.Label2.Corners.LowerRight = CType(4, Short)
        Me.Label2.Corners.UpperLeft = CType(4, Short)
        Me.Label2.Corners.UpperRight = CType(4, Short)
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Location = New System.Drawing.Point(244, 427)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 161)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Label2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(306, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(29, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 14)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Label1"
        '
        'LstView2
        '
        Me.LstView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.LstView2.FullRowSelect = True
        Me.LstView2.GroupCountDisplay = HisabSys.eListViewGroupCount.Footer
        ListViewGroup3.Header = "Reports"
        ListViewGroup3.Name = "ListViewGroup1"
        ListViewGroup4.Header = "SystemData"
        ListViewGroup4.Name = "ListViewGroup2"
        Me.LstView2.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup3, ListViewGroup4})
        Me.LstView2.GroupsCollapsible = True
        Me.LstView2.HeaderBackFillColor.FillColor = System.Drawing.Color.Empty
        Me.LstView2.HeaderHotColor = System.Drawing.Color.Khaki
        Me.LstView2.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView2.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LstView2.HideSelection = False
        Me.LstView2.HighlighterColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        ListViewItem4.Group = ListViewGroup4
        ListViewItem5.Group = ListViewGroup3
        ListViewItem6.Group = ListViewGroup3
        Me.LstView2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem4, ListViewItem5, ListViewItem6})
        Me.LstView2.Location = New System.Drawing.Point(602, 380)
        Me.LstView2.MultiSelect = False
        Me.LstView2.Name = "LstView2"
        Me.LstView2.Size = New System.Drawing.Size(329, 214)
        Me.LstView2.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstView2.TabIndex = 3
        Me.LstView2.UseCompatibleStateImageBehavior = False
        Me.LstView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Object"
        Me.ColumnHeader3.Width = 225
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Width = 100
        '
        'btnDataSoueceBs
        '
        Me.btnDataSoueceBs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnDataSoueceBs.Location = New System.Drawing.Point(8, 5)
        Me.btnDataSoueceBs.Name = "btnDataSoueceBs"
        Me.btnDataSoueceBs.Size = New System.Drawing.Size(141, 23)
        Me.btnDataSoueceBs.TabIndex = 2
        Me.btnDataSoueceBs.Text = "load DataSource (Bs)"
        Me.btnDataSoueceBs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDataSoueceBs.UseVisualStyleBackColor = False
        '
        'LstView1
        '
        Me.LstView1.AlternateRowBackAlpha = 150
        Me.LstView1.AlternateRowBackColor = System.Drawing.Color.Wheat
        Me.LstView1.AutoFillWidth = False
        Me.LstView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LstView1.FullRowSelect = True
        ListViewGroup5.Header = "Reports"
        ListViewGroup5.Name = "ListViewGroup1"
        ListViewGroup6.Header = "SystemData"
        ListViewGroup6.Name = "ListViewGroup2"
        Me.LstView1.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup5, ListViewGroup6})
        Me.LstView1.GroupsCollapsible = True
        Me.LstView1.GroupSpacingBetween = 25
        Me.LstView1.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LstView1.HeaderClickAction = HisabSys.Controls.LstView.eHeaderClickFunction.ColumnGrouping
        Me.LstView1.HeaderForeColor = System.Drawing.Color.Green
        Me.LstView1.HeaderHotColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.LstView1.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView1.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LstView1.HideSelection = False
        ListViewItem7.StateImageIndex = 0
        ListViewItem8.StateImageIndex = 0
        ListViewItem9.StateImageIndex = 0
        Me.LstView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem7, ListViewItem8, ListViewItem9})
        Me.LstView1.Location = New System.Drawing.Point(17, 53)
        Me.LstView1.MultiSelect = False
        Me.LstView1.Name = "LstView1"
        Me.LstView1.Size = New System.Drawing.Size(913, 316)
        Me.LstView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstView1.TabIndex = 0
        Me.LstView1.UseCompatibleStateImageBehavior = False
        Me.LstView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Object"
        Me.ColumnHeader1.Width = 911
        '
        'btnExcel1
        '
        Me.btnExcel1.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnExcel1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnExcel1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnExcel1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MediumAquamarine
        Me.btnExcel1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnExcel1.Location = New System.Drawing.Point(7, 7)
        Me.btnExcel1.Name = "btnExcel1"
        Me.btnExcel1.Size = New System.Drawing.Size(75, 26)
        Me.btnExcel1.TabIndex = 1
        Me.btnExcel1.Text = "Excel"
        Me.btnExcel1.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 32)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp11)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LstView3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Switch1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChkBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChkBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChkBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnExcel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSp7)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TbControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1180, 625)
        Me.SplitContainer1.SplitterDistance = 230
        Me.SplitContainer1.TabIndex = 6
        '
        'LabelSp11
        '
        Me.LabelSp11.AutoSize = True
        Me.LabelSp11.Location = New System.Drawing.Point(4, 165)
        Me.LabelSp11.Name = "LabelSp11"
        Me.LabelSp11.Size = New System.Drawing.Size(0, 16)
        Me.LabelSp11.TabIndex = 63
        '
        'LstView3
        '
        Me.LstView3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LstView3.AutoFillWidth = False
        Me.LstView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8})
        Me.LstView3.CounterLabel = Me.LabelSp11
        Me.LstView3.DataLoading = HisabSys.Controls.LstView.eDataLoading.ThreadBack
        Me.LstView3.FullRowSelect = True
        ListViewGroup7.Header = "Reports"
        ListViewGroup7.Name = "ListViewGroup1"
        ListViewGroup8.Header = "SystemData"
        ListViewGroup8.Name = "ListViewGroup2"
        Me.LstView3.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup7, ListViewGroup8})
        Me.LstView3.GroupsCollapsible = True
        Me.LstView3.GroupSpacingBetween = 10
        Me.LstView3.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LstView3.HeaderBackFillColor.FillColorB = System.Drawing.Color.LightSkyBlue
        Me.LstView3.HeaderBackFillColor.FillColorC = System.Drawing.Color.DeepSkyBlue
        Me.LstView3.HeaderBackFillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.LstView3.HeaderClickAction = HisabSys.Controls.LstView.eHeaderClickFunction.Sortable
        Me.LstView3.HeaderFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstView3.HeaderForeColor = System.Drawing.Color.Green
        Me.LstView3.HeaderHotColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.LstView3.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView3.HideSelection = False
        ListViewItem10.StateImageIndex = 0
        ListViewItem11.StateImageIndex = 0
        ListViewItem12.StateImageIndex = 0
        Me.LstView3.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem10, ListViewItem11, ListViewItem12})
        Me.LstView3.Location = New System.Drawing.Point(7, 190)
        Me.LstView3.MultiSelect = False
        Me.LstView3.Name = "LstView3"
        Me.LstView3.Size = New System.Drawing.Size(216, 431)
        Me.LstView3.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstView3.TabIndex = 62
        Me.LstView3.UseCompatibleStateImageBehavior = False
        Me.LstView3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Object"
        Me.ColumnHeader8.Width = 911
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(49, 142)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Switch1
        '
        Me.Switch1.AEM.Support = HisabSys.eAEMSupport.SupportInverse
        Me.Switch1.BackColor = System.Drawing.Color.Transparent
        Me.Switch1.BackGradient = True
        Me.Switch1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Switch1.Location = New System.Drawing.Point(134, 58)
        Me.Switch1.Name = "Switch1"
        Me.Switch1.NextKeySupport = False
        Me.Switch1.OffForeColor = System.Drawing.Color.Firebrick
        Me.Switch1.OffText = "Value (hidn)"
        Me.Switch1.OffTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Switch1.OnForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Switch1.OnText = "Value (shw)"
        Me.Switch1.OnTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Switch1.Size = New System.Drawing.Size(93, 27)
        Me.Switch1.Style = HisabSys.eSwitchStyle.Round
        Me.Switch1.TabIndex = 60
        '
        'LabelSp8
        '
        Me.LabelSp8.AutoSize = True
        Me.LabelSp8.Location = New System.Drawing.Point(143, 109)
        Me.LabelSp8.Name = "LabelSp8"
        Me.LabelSp8.Size = New System.Drawing.Size(45, 16)
        Me.LabelSp8.TabIndex = 17
        Me.LabelSp8.Text = "Events"
        '
        'ChkBox3
        '
        Me.ChkBox3.AutoSize = True
        Me.ChkBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBox3.Location = New System.Drawing.Point(146, 5)
        Me.ChkBox3.Name = "ChkBox3"
        Me.ChkBox3.Size = New System.Drawing.Size(54, 17)
        Me.ChkBox3.TabIndex = 16
        Me.ChkBox3.Text = "Event"
        Me.ChkBox3.TextForNormal = "Event"
        Me.ChkBox3.UseVisualStyleBackColor = True
        '
        'ChkBox2
        '
        Me.ChkBox2.AutoSize = True
        Me.ChkBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBox2.Location = New System.Drawing.Point(88, 23)
        Me.ChkBox2.Name = "ChkBox2"
        Me.ChkBox2.Size = New System.Drawing.Size(107, 17)
        Me.ChkBox2.TabIndex = 13
        Me.ChkBox2.Text = "Method/Function"
        Me.ChkBox2.TextForNormal = "Method/Function"
        Me.ChkBox2.UseVisualStyleBackColor = True
        '
        'ChkBox1
        '
        Me.ChkBox1.AutoSize = True
        Me.ChkBox1.Checked = True
        Me.ChkBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBox1.Location = New System.Drawing.Point(88, 5)
        Me.ChkBox1.Name = "ChkBox1"
        Me.ChkBox1.Size = New System.Drawing.Size(48, 17)
        Me.ChkBox1.TabIndex = 12
        Me.ChkBox1.Text = "Prop"
        Me.ChkBox1.TextForNormal = "Prop"
        Me.ChkBox1.UseVisualStyleBackColor = True
        '
        'LabelSp4
        '
        Me.LabelSp4.AutoSize = True
        Me.LabelSp4.Location = New System.Drawing.Point(7, 109)
        Me.LabelSp4.Name = "LabelSp4"
        Me.LabelSp4.Size = New System.Drawing.Size(115, 16)
        Me.LabelSp4.TabIndex = 9
        Me.LabelSp4.Text = "Methods/Functions"
        '
        'LabelSp3
        '
        Me.LabelSp3.AutoSize = True
        Me.LabelSp3.Location = New System.Drawing.Point(7, 58)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(66, 16)
        Me.LabelSp3.TabIndex = 8
        Me.LabelSp3.Text = "Properties"
        '
        'LabelSp7
        '
        Me.LabelSp7.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp7.Location = New System.Drawing.Point(6, 38)
        Me.LabelSp7.Name = "LabelSp7"
        Me.LabelSp7.Size = New System.Drawing.Size(216, 16)
        Me.LabelSp7.TabIndex = 14
        Me.LabelSp7.Text = " "
        Me.LabelSp7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 250
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Width = 113
        '
        'LabelSp12
        '
        Me.LabelSp12.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp12.ForeColor = System.Drawing.Color.OliveDrab
        Me.LabelSp12.Location = New System.Drawing.Point(7, -1)
        Me.LabelSp12.Name = "LabelSp12"
        Me.LabelSp12.Size = New System.Drawing.Size(238, 33)
        Me.LabelSp12.TabIndex = 64
        Me.LabelSp12.Text = "[Enter] or [Space] - Inspect the selected object" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[Apps] - Documen" & _
            "t creation"
        Me.LabelSp12.Visible = False
        '
        'fInspectionSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(1180, 657)
        Me.Controls.Add(Me.LabelSp12)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.LabelSp1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HisabForm.EscCloseSupport = True
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.MaximizeBox = True
        Me.HisabForm.MinimizeBox = True
        Me.HisabForm.ShowInTaskbar = True
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "fInspectionSheet"
        Me.Opacity = 1.0R
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PropertySheet"
        Me.ThemeApply = HisabSys.eThemeApply.None
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.Controls.SetChildIndex(Me.LabelSp12, 0)
        Me.TbControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents TbControl1 As HisabSys.Controls.TbControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents DataGridView2 As HisabSys.Controls.DataGridView
    Friend WithEvents btnExcel1 As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents LabelSp4 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp3 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp5 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp6 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkBox2 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox1 As HisabSys.Controls.ChkBox
    Friend WithEvents LabelSp7 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp2 As HisabSys.Controls.LabelSp
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView3 As HisabSys.Controls.DataGridView
    Friend WithEvents ChkBox3 As HisabSys.Controls.ChkBox
    Friend WithEvents LabelSp9 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp8 As HisabSys.Controls.LabelSp
    Friend WithEvents Switch1 As HisabSys.Controls.Switch
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView4 As HisabSys.Controls.DataGridView
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView5 As HisabSys.Controls.DataGridView
    Friend WithEvents LabelSp10 As HisabSys.Controls.LabelSp
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents LstView1 As HisabSys.Controls.LstView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnDataSoueceBs As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents LstView2 As HisabSys.Controls.LstView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnFillObjs As System.Windows.Forms.Button
    Friend WithEvents Cbo1 As HisabSys.Controls.Cbo
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ChkBox4 As HisabSys.Controls.ChkBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents btnLoadCustomerTable As HisabSys.Controls.CButton
    Friend WithEvents ChkBox5 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox7 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox6 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox8 As HisabSys.Controls.ChkBox
    Friend WithEvents btnLoadDataTable As HisabSys.Controls.CButton
    Friend WithEvents LstView3 As HisabSys.Controls.LstView
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LabelSp11 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp12 As HisabSys.Controls.LabelSp
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents LabelSp13 As HisabSys.Controls.LabelSp
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents btnLoadDatasourceTable As HisabSys.Controls.CButton
    Friend WithEvents ChkBox9 As HisabSys.Controls.ChkBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Cbo2 As HisabSys.Controls.Cbo

End Class
End Namespace
