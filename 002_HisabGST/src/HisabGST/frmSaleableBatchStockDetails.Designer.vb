Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaleableBatchStockDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaleableBatchStockDetails))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.batch = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SaleQty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ExpDt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.mrpall = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TradeRate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TradeDiscPercent = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LotPercent = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.journal_dt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.voucher_id = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.crParty = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1105, 279)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridView1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridView1.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.SpringGreen
        Me.GridView1.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.Row.Options.UseBackColor = True
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.Appearance.Row.Options.UseForeColor = True
        Me.GridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.batch, Me.SaleQty, Me.ExpDt, Me.mrpall, Me.TradeRate, Me.TradeDiscPercent, Me.LotPercent, Me.journal_dt, Me.voucher_id, Me.crParty})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'batch
        '
        Me.batch.Caption = "Batch"
        Me.batch.FieldName = "batch"
        Me.batch.Name = "batch"
        Me.batch.OptionsColumn.AllowEdit = False
        Me.batch.Visible = True
        Me.batch.VisibleIndex = 0
        Me.batch.Width = 152
        '
        'SaleQty
        '
        Me.SaleQty.Caption = "Stock"
        Me.SaleQty.FieldName = "SaleQty"
        Me.SaleQty.Name = "SaleQty"
        Me.SaleQty.OptionsColumn.AllowEdit = False
        Me.SaleQty.Visible = True
        Me.SaleQty.VisibleIndex = 1
        Me.SaleQty.Width = 74
        '
        'ExpDt
        '
        Me.ExpDt.Caption = "Expiry"
        Me.ExpDt.FieldName = "ExpDt1"
        Me.ExpDt.Name = "ExpDt"
        Me.ExpDt.OptionsColumn.AllowEdit = False
        Me.ExpDt.Visible = True
        Me.ExpDt.VisibleIndex = 2
        Me.ExpDt.Width = 63
        '
        'mrpall
        '
        Me.mrpall.Caption = "MRP"
        Me.mrpall.FieldName = "mrpall"
        Me.mrpall.Name = "mrpall"
        Me.mrpall.OptionsColumn.AllowEdit = False
        Me.mrpall.Visible = True
        Me.mrpall.VisibleIndex = 3
        Me.mrpall.Width = 85
        '
        'TradeRate
        '
        Me.TradeRate.Caption = "Rate"
        Me.TradeRate.FieldName = "TradeRate"
        Me.TradeRate.Name = "TradeRate"
        Me.TradeRate.OptionsColumn.AllowEdit = False
        Me.TradeRate.Visible = True
        Me.TradeRate.VisibleIndex = 4
        Me.TradeRate.Width = 89
        '
        'TradeDiscPercent
        '
        Me.TradeDiscPercent.Caption = "T.Dis%"
        Me.TradeDiscPercent.FieldName = "TradeDiscPercent"
        Me.TradeDiscPercent.Name = "TradeDiscPercent"
        Me.TradeDiscPercent.OptionsColumn.AllowEdit = False
        Me.TradeDiscPercent.Visible = True
        Me.TradeDiscPercent.VisibleIndex = 5
        Me.TradeDiscPercent.Width = 73
        '
        'LotPercent
        '
        Me.LotPercent.Caption = "Lot %"
        Me.LotPercent.FieldName = "LotPercent"
        Me.LotPercent.Name = "LotPercent"
        Me.LotPercent.OptionsColumn.AllowEdit = False
        Me.LotPercent.Visible = True
        Me.LotPercent.VisibleIndex = 6
        Me.LotPercent.Width = 64
        '
        'journal_dt
        '
        Me.journal_dt.Caption = "Bill Date"
        Me.journal_dt.FieldName = "journal_dt"
        Me.journal_dt.Name = "journal_dt"
        Me.journal_dt.OptionsColumn.AllowEdit = False
        Me.journal_dt.Visible = True
        Me.journal_dt.VisibleIndex = 7
        Me.journal_dt.Width = 88
        '
        'voucher_id
        '
        Me.voucher_id.Caption = "Invoice"
        Me.voucher_id.FieldName = "voucher_id"
        Me.voucher_id.Name = "voucher_id"
        Me.voucher_id.OptionsColumn.AllowEdit = False
        Me.voucher_id.Visible = True
        Me.voucher_id.VisibleIndex = 8
        Me.voucher_id.Width = 161
        '
        'crParty
        '
        Me.crParty.Caption = "Received From"
        Me.crParty.FieldName = "crParty"
        Me.crParty.Name = "crParty"
        Me.crParty.OptionsColumn.AllowEdit = False
        Me.crParty.Visible = True
        Me.crParty.VisibleIndex = 9
        Me.crParty.Width = 238
        '
        'frmSaleableBatchStockDetails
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
        Me.ClientSize = New System.Drawing.Size(1100, 277)
        Me.ControlBox = False
        Me.Controls.Add(Me.GridControl1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.CloseBox = False
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSaleableBatchStockDetails"
        Me.Opacity = 1.0R
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Batch List"
        Me.Controls.SetChildIndex(Me.GridControl1, 0)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents batch As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SaleQty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ExpDt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents mrpall As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TradeRate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TradeDiscPercent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LotPercent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents journal_dt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents voucher_id As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents crParty As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
