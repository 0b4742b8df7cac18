Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemListPacking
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
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.TxtBox2 = New HisabSys.Controls.TxtBox()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.lblItem = New HisabSys.Controls.LabelSp()
        Me.btnNotFound = New HisabSys.Controls.CButton()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(0, 46)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(766, 279)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridView1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2})
        Me.GridView1.CustomizationFormBounds = New System.Drawing.Rectangle(612, 240, 210, 242)
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.GridColumn1.AppearanceHeader.Options.UseFont = True
        Me.GridColumn1.Caption = "Name"
        Me.GridColumn1.FieldName = "nm"
        Me.GridColumn1.MinWidth = 30
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        Me.GridColumn1.Width = 350
        '
        'GridColumn2
        '
        Me.GridColumn2.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridColumn2.AppearanceCell.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridColumn2.AppearanceCell.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridColumn2.AppearanceCell.Options.UseBackColor = True
        Me.GridColumn2.AppearanceCell.Options.UseBorderColor = True
        Me.GridColumn2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.GridColumn2.AppearanceHeader.Options.UseFont = True
        Me.GridColumn2.Caption = "Packing"
        Me.GridColumn2.FieldName = "packing"
        Me.GridColumn2.MinWidth = 30
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        Me.GridColumn2.Width = 100
        '
        'btnSearch
        '
        Me.btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSearch.Border.Color = System.Drawing.Color.DimGray
        Me.btnSearch.Border.ModeOn = True
        Me.btnSearch.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSearch.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.ImageIndex = 0
        Me.btnSearch.IsClicked = False
        Me.btnSearch.Location = New System.Drawing.Point(425, 336)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(87, 29)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'TxtBox2
        '
        Me.TxtBox2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtBox2.EntryRange.DateMax = New Date(0L)
        Me.TxtBox2.EntryRange.DateMin = New Date(0L)
        Me.TxtBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox2.Location = New System.Drawing.Point(225, 336)
        Me.TxtBox2.Name = "TxtBox2"
        Me.TxtBox2.Size = New System.Drawing.Size(169, 26)
        Me.TxtBox2.TabIndex = 2
        '
        'TxtBox1
        '
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtBox1.EntryRange.DateMax = New Date(0L)
        Me.TxtBox1.EntryRange.DateMin = New Date(0L)
        Me.TxtBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox1.Location = New System.Drawing.Point(10, 336)
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.Size = New System.Drawing.Size(176, 26)
        Me.TxtBox1.TabIndex = 1
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem.ForeColor = System.Drawing.Color.Red
        Me.lblItem.Location = New System.Drawing.Point(12, 9)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(0, 24)
        Me.lblItem.TabIndex = 4
        '
        'btnNotFound
        '
        Me.btnNotFound.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnNotFound.Border.Color = System.Drawing.Color.DimGray
        Me.btnNotFound.Border.ModeOn = True
        Me.btnNotFound.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnNotFound.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnNotFound.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnNotFound.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnNotFound.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnNotFound.ForeColor = System.Drawing.Color.Black
        Me.btnNotFound.ImageIndex = 0
        Me.btnNotFound.IsClicked = False
        Me.btnNotFound.Location = New System.Drawing.Point(643, 331)
        Me.btnNotFound.Name = "btnNotFound"
        Me.btnNotFound.Size = New System.Drawing.Size(112, 33)
        Me.btnNotFound.TabIndex = 5
        Me.btnNotFound.Text = "Not Found"
        Me.btnNotFound.UseVisualStyleBackColor = True
        '
        'frmItemListPacking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(767, 375)
        Me.Controls.Add(Me.btnNotFound)
        Me.Controls.Add(Me.lblItem)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.TxtBox2)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.GridControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(550, 150)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmItemListPacking"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Item List"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents TxtBox2 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents lblItem As HisabSys.Controls.LabelSp
    Friend WithEvents btnNotFound As HisabSys.Controls.CButton
End Class
End Namespace
