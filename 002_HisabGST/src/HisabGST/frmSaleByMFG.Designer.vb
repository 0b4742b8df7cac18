Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaleByMFG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaleByMFG))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.dtFrom = New HisabSys.Controls.TxtBoxDt()
        Me.dtTo = New HisabSys.Controls.TxtBoxDt()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Location = New System.Drawing.Point(1, 37)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(966, 419)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.AlwaysVisible = True
        Me.GridView1.OptionsView.ShowFooter = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(826, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(100, 30)
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(544, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 21)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "To"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(388, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "From"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnSearch.Border.Color = System.Drawing.Color.DimGray
        Me.btnSearch.Border.ModeOn = True
        Me.btnSearch.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSearch.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnSearch.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnSearch.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.Black
        Me.btnSearch.ImageIndex = 0
        Me.btnSearch.IsClicked = False
        Me.btnSearch.Location = New System.Drawing.Point(709, 3)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(68, 31)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'dtFrom
        '
        Me.dtFrom.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtFrom.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtFrom.CenturyBySystem = False
        Me.dtFrom.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtFrom.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtFrom.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtFrom.EntryValidity.Required = True
        Me.dtFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFrom.Location = New System.Drawing.Point(434, 3)
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.RequiredValidity.Required = True
        Me.dtFrom.Size = New System.Drawing.Size(98, 29)
        Me.dtFrom.StatusBarText.StatusBarText = Nothing
        Me.dtFrom.TabIndex = 0
        Me.dtFrom.Text = "__/__/__"
        Me.dtFrom.Value = "null"
        '
        'dtTo
        '
        Me.dtTo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtTo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtTo.CenturyBySystem = False
        Me.dtTo.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtTo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtTo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtTo.EntryValidity.Required = True
        Me.dtTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTo.Location = New System.Drawing.Point(580, 5)
        Me.dtTo.Name = "dtTo"
        Me.dtTo.RequiredValidity.Required = True
        Me.dtTo.Size = New System.Drawing.Size(98, 29)
        Me.dtTo.StatusBarText.StatusBarText = Nothing
        Me.dtTo.TabIndex = 1
        Me.dtTo.Text = "__/__/__"
        Me.dtTo.Value = "null"
        '
        'frmSaleByMFG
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
        Me.ClientSize = New System.Drawing.Size(969, 443)
        Me.Controls.Add(Me.dtTo)
        Me.Controls.Add(Me.dtFrom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GridControl1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.EscCloseSupport = True
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.MaximizeBox = True
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = True
        Me.Name = "frmSaleByMFG"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sales By MFG"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.GridControl1, 0)
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.btnSearch, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.dtFrom, 0)
        Me.Controls.SetChildIndex(Me.dtTo, 0)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents dtFrom As HisabSys.Controls.TxtBoxDt
    Friend WithEvents dtTo As HisabSys.Controls.TxtBoxDt
End Class
End Namespace
