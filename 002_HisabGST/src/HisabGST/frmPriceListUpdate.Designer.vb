Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPriceListUpdate
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPriceListUpdate))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnSaveDetails = New HisabSys.Controls.CButton()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.nm = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BengaliName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Packing = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UnitName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.mrp = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rate1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rate2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rate3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.hid = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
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
        Me.btnSaveDetails.Location = New System.Drawing.Point(908, 386)
        Me.btnSaveDetails.Name = "btnSaveDetails"
        Me.btnSaveDetails.Size = New System.Drawing.Size(118, 37)
        Me.btnSaveDetails.TabIndex = 40
        Me.btnSaveDetails.Text = "Save Details"
        Me.btnSaveDetails.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnExit.Location = New System.Drawing.Point(815, 388)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 45
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(10, 12)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1016, 357)
        Me.GridControl1.TabIndex = 47
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridView1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.nm, Me.BengaliName, Me.Packing, Me.UnitName, Me.mrp, Me.rate1, Me.rate2, Me.rate3, Me.hid})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'nm
        '
        Me.nm.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nm.AppearanceCell.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nm.AppearanceCell.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nm.AppearanceCell.Options.UseBackColor = True
        Me.nm.AppearanceCell.Options.UseBorderColor = True
        Me.nm.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.nm.AppearanceHeader.Options.UseFont = True
        Me.nm.Caption = "Item Description"
        Me.nm.FieldName = "nm"
        Me.nm.MinWidth = 30
        Me.nm.Name = "nm"
        Me.nm.OptionsColumn.AllowEdit = False
        Me.nm.Visible = True
        Me.nm.VisibleIndex = 0
        Me.nm.Width = 231
        '
        'BengaliName
        '
        Me.BengaliName.Caption = "Bengali Name"
        Me.BengaliName.FieldName = "itemAlias"
        Me.BengaliName.Name = "BengaliName"
        Me.BengaliName.OptionsColumn.AllowEdit = False
        Me.BengaliName.OptionsColumn.ReadOnly = True
        Me.BengaliName.Visible = True
        Me.BengaliName.VisibleIndex = 1
        Me.BengaliName.Width = 217
        '
        'Packing
        '
        Me.Packing.Caption = "Packing"
        Me.Packing.FieldName = "packing"
        Me.Packing.Name = "Packing"
        Me.Packing.OptionsColumn.AllowEdit = False
        Me.Packing.OptionsColumn.ReadOnly = True
        Me.Packing.Visible = True
        Me.Packing.VisibleIndex = 2
        Me.Packing.Width = 81
        '
        'UnitName
        '
        Me.UnitName.Caption = "Unit Name"
        Me.UnitName.FieldName = "UnitName"
        Me.UnitName.Name = "UnitName"
        Me.UnitName.OptionsColumn.AllowEdit = False
        Me.UnitName.OptionsColumn.ReadOnly = True
        Me.UnitName.Visible = True
        Me.UnitName.VisibleIndex = 3
        Me.UnitName.Width = 122
        '
        'mrp
        '
        Me.mrp.Caption = "MRP"
        Me.mrp.DisplayFormat.FormatString = "N2"
        Me.mrp.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.mrp.FieldName = "mrp"
        Me.mrp.Name = "mrp"
        Me.mrp.Visible = True
        Me.mrp.VisibleIndex = 4
        Me.mrp.Width = 93
        '
        'rate1
        '
        Me.rate1.Caption = "Retail"
        Me.rate1.DisplayFormat.FormatString = "N2"
        Me.rate1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.rate1.FieldName = "rate1"
        Me.rate1.Name = "rate1"
        Me.rate1.Visible = True
        Me.rate1.VisibleIndex = 5
        Me.rate1.Width = 85
        '
        'rate2
        '
        Me.rate2.Caption = "Wholsale"
        Me.rate2.DisplayFormat.FormatString = "N2"
        Me.rate2.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.rate2.FieldName = "rate2"
        Me.rate2.Name = "rate2"
        Me.rate2.Visible = True
        Me.rate2.VisibleIndex = 6
        Me.rate2.Width = 80
        '
        'rate3
        '
        Me.rate3.Caption = "Special"
        Me.rate3.DisplayFormat.FormatString = "N2"
        Me.rate3.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.rate3.FieldName = "rate3"
        Me.rate3.Name = "rate3"
        Me.rate3.Visible = True
        Me.rate3.VisibleIndex = 7
        Me.rate3.Width = 82
        '
        'hid
        '
        Me.hid.Caption = "hid"
        Me.hid.FieldName = "ItemID"
        Me.hid.Name = "hid"
        Me.hid.Width = 61
        '
        'frmPriceListUpdate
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
        Me.ClientSize = New System.Drawing.Size(1038, 435)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSaveDetails)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPriceListUpdate"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HSN and Description"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.btnSaveDetails, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.GridControl1, 0)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btnSaveDetails As HisabSys.Controls.CButton
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents nm As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BengaliName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Packing As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents hid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UnitName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents mrp As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rate1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rate2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rate3 As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
