Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckGSTN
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
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Route = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CustomerName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Address = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GSTN = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GstnDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Remarks = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CustomerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnUpdate = New HisabSys.Controls.CButton()
        Me.ChkBox1 = New HisabSys.Controls.ChkBox()
        Me.btnChkStatus = New HisabSys.Controls.CButton()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Location = New System.Drawing.Point(12, 12)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1143, 422)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.Route, Me.CustomerName, Me.Address, Me.GSTN, Me.GstnDate, Me.Remarks, Me.CustomerID})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.AlwaysVisible = True
        Me.GridView1.OptionsView.ShowFooter = True
        '
        'Route
        '
        Me.Route.Caption = "Route"
        Me.Route.FieldName = "Route"
        Me.Route.Name = "Route"
        Me.Route.OptionsColumn.AllowEdit = False
        Me.Route.Visible = True
        Me.Route.VisibleIndex = 0
        Me.Route.Width = 200
        '
        'CustomerName
        '
        Me.CustomerName.Caption = "Name"
        Me.CustomerName.FieldName = "Name"
        Me.CustomerName.Name = "CustomerName"
        Me.CustomerName.OptionsColumn.AllowEdit = False
        Me.CustomerName.Visible = True
        Me.CustomerName.VisibleIndex = 1
        Me.CustomerName.Width = 240
        '
        'Address
        '
        Me.Address.Caption = "Address"
        Me.Address.FieldName = "Address"
        Me.Address.Name = "Address"
        Me.Address.OptionsColumn.AllowEdit = False
        Me.Address.Visible = True
        Me.Address.VisibleIndex = 2
        Me.Address.Width = 200
        '
        'GSTN
        '
        Me.GSTN.Caption = "GSTN"
        Me.GSTN.FieldName = "GSTN"
        Me.GSTN.Name = "GSTN"
        Me.GSTN.Visible = True
        Me.GSTN.VisibleIndex = 3
        Me.GSTN.Width = 150
        '
        'GstnDate
        '
        Me.GstnDate.Caption = "GSTN Date"
        Me.GstnDate.FieldName = "GSTNDT"
        Me.GstnDate.Name = "GstnDate"
        Me.GstnDate.Visible = True
        Me.GstnDate.VisibleIndex = 4
        Me.GstnDate.Width = 100
        '
        'Remarks
        '
        Me.Remarks.Caption = "Remarks"
        Me.Remarks.FieldName = "remarks"
        Me.Remarks.Name = "Remarks"
        Me.Remarks.OptionsColumn.AllowEdit = False
        Me.Remarks.Visible = True
        Me.Remarks.VisibleIndex = 5
        Me.Remarks.Width = 139
        '
        'CustomerID
        '
        Me.CustomerID.Caption = "Customer ID"
        Me.CustomerID.FieldName = "ID"
        Me.CustomerID.Name = "CustomerID"
        Me.CustomerID.OptionsColumn.AllowEdit = False
        Me.CustomerID.Visible = True
        Me.CustomerID.VisibleIndex = 6
        Me.CustomerID.Width = 111
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(1060, 21)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(76, 30)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnUpdate.Border.Color = System.Drawing.Color.DimGray
        Me.btnUpdate.Border.ModeOn = True
        Me.btnUpdate.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnUpdate.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnUpdate.ForeColor = System.Drawing.Color.White
        Me.btnUpdate.ImageIndex = 0
        Me.btnUpdate.IsClicked = False
        Me.btnUpdate.Location = New System.Drawing.Point(881, 21)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(166, 30)
        Me.btnUpdate.TabIndex = 3
        Me.btnUpdate.Text = "Save and Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'ChkBox1
        '
        Me.ChkBox1.Location = New System.Drawing.Point(521, 24)
        Me.ChkBox1.Name = "ChkBox1"
        Me.ChkBox1.Size = New System.Drawing.Size(104, 24)
        Me.ChkBox1.TabIndex = 4
        Me.ChkBox1.Text = "Only Blank"
        Me.ChkBox1.TextForNormal = "Only Blank"
        Me.ChkBox1.UseVisualStyleBackColor = True
        '
        'btnChkStatus
        '
        Me.btnChkStatus.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnChkStatus.Border.Color = System.Drawing.Color.DimGray
        Me.btnChkStatus.Border.ModeOn = True
        Me.btnChkStatus.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnChkStatus.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnChkStatus.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnChkStatus.ForeColor = System.Drawing.Color.White
        Me.btnChkStatus.ImageIndex = 0
        Me.btnChkStatus.IsClicked = False
        Me.btnChkStatus.Location = New System.Drawing.Point(12, 449)
        Me.btnChkStatus.Name = "btnChkStatus"
        Me.btnChkStatus.Size = New System.Drawing.Size(155, 35)
        Me.btnChkStatus.TabIndex = 5
        Me.btnChkStatus.Text = "Check Status"
        Me.btnChkStatus.UseVisualStyleBackColor = True
        '
        'CheckGSTN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1167, 496)
        Me.Controls.Add(Me.btnChkStatus)
        Me.Controls.Add(Me.ChkBox1)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "CheckGSTN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sales Analysis"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnUpdate As HisabSys.Controls.CButton
    Friend WithEvents ChkBox1 As HisabSys.Controls.ChkBox
    Friend WithEvents btnChkStatus As HisabSys.Controls.CButton
    Friend WithEvents Route As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CustomerName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Address As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GSTN As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GstnDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Remarks As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CustomerID As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
