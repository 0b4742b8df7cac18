Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemListSearch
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
        Me.GridControl2 = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.AliasName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ItemCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MFG = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Quantity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ItemName = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl2
        '
        Me.GridControl2.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.GridControl2.Location = New System.Drawing.Point(0, 0)
        Me.GridControl2.MainView = Me.GridView2
        Me.GridControl2.Name = "GridControl2"
        Me.GridControl2.Size = New System.Drawing.Size(887, 368)
        Me.GridControl2.TabIndex = 1
        Me.GridControl2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView2.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView2.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView2.Appearance.Row.Options.UseFont = True
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ItemName, Me.AliasName, Me.ItemCode, Me.MFG, Me.Quantity})
        Me.GridView2.GridControl = Me.GridControl2
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView2.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView2.OptionsBehavior.Editable = False
        Me.GridView2.OptionsFind.AlwaysVisible = True
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'AliasName
        '
        Me.AliasName.Caption = "Item Alias"
        Me.AliasName.FieldName = "itemAlias"
        Me.AliasName.MinWidth = 30
        Me.AliasName.Name = "AliasName"
        Me.AliasName.OptionsColumn.AllowEdit = False
        Me.AliasName.Visible = True
        Me.AliasName.VisibleIndex = 1
        Me.AliasName.Width = 250
        '
        'ItemCode
        '
        Me.ItemCode.Caption = "Item Code"
        Me.ItemCode.FieldName = "itemcode"
        Me.ItemCode.Name = "ItemCode"
        Me.ItemCode.OptionsColumn.AllowEdit = False
        Me.ItemCode.Visible = True
        Me.ItemCode.VisibleIndex = 2
        Me.ItemCode.Width = 150
        '
        'MFG
        '
        Me.MFG.Caption = "MFG"
        Me.MFG.FieldName = "mfg"
        Me.MFG.Name = "MFG"
        Me.MFG.OptionsColumn.AllowEdit = False
        Me.MFG.Visible = True
        Me.MFG.VisibleIndex = 3
        Me.MFG.Width = 105
        '
        'Quantity
        '
        Me.Quantity.Caption = "Qty"
        Me.Quantity.DisplayFormat.FormatString = "N0"
        Me.Quantity.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Quantity.FieldName = "SignedSaleQty"
        Me.Quantity.Name = "Quantity"
        Me.Quantity.OptionsColumn.AllowEdit = False
        Me.Quantity.Visible = True
        Me.Quantity.VisibleIndex = 4
        Me.Quantity.Width = 114
        '
        'ItemName
        '
        Me.ItemName.Caption = "Item Name"
        Me.ItemName.FieldName = "nm"
        Me.ItemName.MinWidth = 30
        Me.ItemName.Name = "ItemName"
        Me.ItemName.OptionsColumn.AllowEdit = False
        Me.ItemName.Visible = True
        Me.ItemName.VisibleIndex = 0
        Me.ItemName.Width = 250
        '
        'frmItemListSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(891, 372)
        Me.Controls.Add(Me.GridControl2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmItemListSearch"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Item List"
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl2 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AliasName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ItemCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MFG As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Quantity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ItemName As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
