Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintItemLedger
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintItemLedger))
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ItemName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MFG = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Quantity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.ChkBox1 = New HisabSys.Controls.ChkBox()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.TxtBox2 = New HisabSys.Controls.TxtBox()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnExit.Location = New System.Drawing.Point(823, 295)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(131, 33)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnPrint.Location = New System.Drawing.Point(823, 248)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(130, 39)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'GridView1
        '
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ItemName, Me.MFG, Me.Quantity})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'ItemName
        '
        Me.ItemName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.ItemName.AppearanceHeader.Options.UseFont = True
        Me.ItemName.Caption = "Item Name"
        Me.ItemName.FieldName = "nm"
        Me.ItemName.Name = "ItemName"
        Me.ItemName.Visible = True
        Me.ItemName.VisibleIndex = 0
        Me.ItemName.Width = 350
        '
        'MFG
        '
        Me.MFG.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.MFG.AppearanceHeader.Options.UseFont = True
        Me.MFG.Caption = "MFG"
        Me.MFG.FieldName = "mfg"
        Me.MFG.Name = "MFG"
        Me.MFG.Visible = True
        Me.MFG.VisibleIndex = 1
        Me.MFG.Width = 200
        '
        'Quantity
        '
        Me.Quantity.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.Quantity.AppearanceHeader.Options.UseFont = True
        Me.Quantity.Caption = "Quantity"
        Me.Quantity.DisplayFormat.FormatString = "N2"
        Me.Quantity.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Quantity.FieldName = "SignedSaleQty"
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Visible = True
        Me.Quantity.VisibleIndex = 2
        Me.Quantity.Width = 127
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Location = New System.Drawing.Point(2, 4)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(815, 355)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'ChkBox1
        '
        Me.ChkBox1.BackColor = System.Drawing.Color.Transparent
        Me.ChkBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBox1.Location = New System.Drawing.Point(420, 369)
        Me.ChkBox1.Name = "ChkBox1"
        Me.ChkBox1.Size = New System.Drawing.Size(136, 24)
        Me.ChkBox1.TabIndex = 5
        Me.ChkBox1.Text = "Show All Item"
        Me.ChkBox1.TextForNormal = "Show All Item"
        Me.ChkBox1.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnSearch.Border.Color = System.Drawing.Color.DimGray
        Me.btnSearch.Border.ModeOn = True
        Me.btnSearch.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSearch.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.ImageIndex = 0
        Me.btnSearch.IsClicked = False
        Me.btnSearch.Location = New System.Drawing.Point(665, 365)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(147, 31)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'TxtBox2
        '
        Me.TxtBox2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox2.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox2.Location = New System.Drawing.Point(206, 367)
        Me.TxtBox2.Name = "TxtBox2"
        Me.TxtBox2.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtBox2.Size = New System.Drawing.Size(157, 26)
        Me.TxtBox2.TabIndex = 4
        '
        'TxtBox1
        '
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox1.Location = New System.Drawing.Point(12, 367)
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtBox1.Size = New System.Drawing.Size(168, 26)
        Me.TxtBox1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(817, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 15)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Double Click to print grid"
        '
        'frmPrintItemLedger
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
        Me.ClientSize = New System.Drawing.Size(957, 404)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.TxtBox2)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.ChkBox1)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnPrint)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrintItemLedger"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Item Ledger"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.GridControl1, 0)
        Me.Controls.SetChildIndex(Me.ChkBox1, 0)
        Me.Controls.SetChildIndex(Me.TxtBox1, 0)
        Me.Controls.SetChildIndex(Me.TxtBox2, 0)
        Me.Controls.SetChildIndex(Me.btnSearch, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ItemName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MFG As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Quantity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents ChkBox1 As HisabSys.Controls.ChkBox
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents TxtBox2 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents Label1 As Label
End Class
End Namespace
