Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintCombindLedger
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintCombindLedger))
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LedgerName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Address = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UnderGroup = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NetBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.TxtBox2 = New HisabSys.Controls.TxtBox()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnExit.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(898, 283)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(170, 44)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnPrint.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(898, 211)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(170, 49)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(892, 335)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedCell.BackColor = System.Drawing.Color.Aquamarine
        Me.GridView1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridView1.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridView1.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.LedgerName, Me.Address, Me.UnderGroup, Me.NetBalance})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsView.ShowFooter = True
        '
        'LedgerName
        '
        Me.LedgerName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.LedgerName.AppearanceHeader.Options.UseFont = True
        Me.LedgerName.Caption = "Ledger Name"
        Me.LedgerName.FieldName = "nm"
        Me.LedgerName.Name = "LedgerName"
        Me.LedgerName.Visible = True
        Me.LedgerName.VisibleIndex = 0
        Me.LedgerName.Width = 308
        '
        'Address
        '
        Me.Address.Caption = "Address"
        Me.Address.FieldName = "identifier"
        Me.Address.Name = "Address"
        Me.Address.Visible = True
        Me.Address.VisibleIndex = 1
        Me.Address.Width = 283
        '
        'UnderGroup
        '
        Me.UnderGroup.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.UnderGroup.AppearanceHeader.Options.UseFont = True
        Me.UnderGroup.Caption = "Under Group"
        Me.UnderGroup.FieldName = "UnderGroup"
        Me.UnderGroup.Name = "UnderGroup"
        Me.UnderGroup.Visible = True
        Me.UnderGroup.VisibleIndex = 2
        Me.UnderGroup.Width = 152
        '
        'NetBalance
        '
        Me.NetBalance.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.NetBalance.AppearanceHeader.Options.UseFont = True
        Me.NetBalance.Caption = "Net Balance"
        Me.NetBalance.DisplayFormat.FormatString = "N2"
        Me.NetBalance.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.NetBalance.FieldName = "NetBalance"
        Me.NetBalance.Name = "NetBalance"
        Me.NetBalance.Visible = True
        Me.NetBalance.VisibleIndex = 3
        Me.NetBalance.Width = 131
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(900, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Double Click to print grid"
        '
        'btnSearch
        '
        Me.btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnSearch.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnSearch.Border.ModeOn = True
        Me.btnSearch.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSearch.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.ImageIndex = 0
        Me.btnSearch.IsClicked = False
        Me.btnSearch.Location = New System.Drawing.Point(383, 341)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 15
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'TxtBox2
        '
        CType(Me.TxtBox2.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.TxtBox2.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox2.Location = New System.Drawing.Point(199, 342)
        Me.TxtBox2.Name = "TxtBox2"
        Me.TxtBox2.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtBox2.Size = New System.Drawing.Size(157, 26)
        Me.TxtBox2.TabIndex = 14
        '
        'TxtBox1
        '
        CType(Me.TxtBox1.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.TxtBox1.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox1.Location = New System.Drawing.Point(5, 342)
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtBox1.Size = New System.Drawing.Size(168, 26)
        Me.TxtBox1.TabIndex = 13
        '
        'PrintCombindLedger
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
        Me.ClientSize = New System.Drawing.Size(1076, 373)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.TxtBox2)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnPrint)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrintCombindLedger"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Accounts Inventory Combind Ledger"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.GridControl1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.TxtBox1, 0)
        Me.Controls.SetChildIndex(Me.TxtBox2, 0)
        Me.Controls.SetChildIndex(Me.btnSearch, 0)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LedgerName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UnderGroup As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NetBalance As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Address As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents TxtBox2 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
End Class
End Namespace
