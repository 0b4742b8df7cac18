Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockAnalysis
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
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.dtFrom = New HisabSys.Controls.DateTimePicker()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.dtTo = New HisabSys.Controls.DateTimePicker()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.btnClear = New HisabSys.Controls.CButton()
        Me.cboUnderGroup = New HisabSys.Controls.CboBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.CboBox1 = New HisabSys.Controls.CboBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.CboBox2 = New HisabSys.Controls.CboBox()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.CboBox3 = New HisabSys.Controls.CboBox()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Location = New System.Drawing.Point(12, 92)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(977, 380)
        Me.GridControl1.TabIndex = 0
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
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(902, 101)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(76, 30)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "From"
        '
        'dtFrom
        '
        Me.dtFrom.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFrom.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtFrom.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtFrom.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtFrom.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtFrom.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtFrom.CustomFormat = "dd/MM/yy"
        Me.dtFrom.DefaultValue = New Date(2015, 2, 10, 0, 0, 0, 0)
        Me.dtFrom.EntryRange.MaxValue = New Date(0L)
        Me.dtFrom.EntryRange.MinValue = New Date(0L)
        Me.dtFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFrom.Location = New System.Drawing.Point(86, 11)
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.Size = New System.Drawing.Size(116, 29)
        Me.dtFrom.TabIndex = 4
        Me.dtFrom.Value = New Date(2014, 12, 7, 22, 12, 35, 733)
        Me.dtFrom.Value2 = New Date(2014, 12, 7, 22, 12, 35, 733)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "To"
        '
        'dtTo
        '
        Me.dtTo.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTo.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTo.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtTo.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtTo.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtTo.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtTo.CustomFormat = "dd/MM/yy"
        Me.dtTo.DefaultValue = New Date(2015, 2, 10, 0, 0, 0, 0)
        Me.dtTo.EntryRange.MaxValue = New Date(0L)
        Me.dtTo.EntryRange.MinValue = New Date(0L)
        Me.dtTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTo.Location = New System.Drawing.Point(86, 51)
        Me.dtTo.Name = "dtTo"
        Me.dtTo.Size = New System.Drawing.Size(116, 29)
        Me.dtTo.TabIndex = 6
        Me.dtTo.Value = New Date(2014, 12, 7, 22, 12, 41, 297)
        Me.dtTo.Value2 = New Date(2014, 12, 7, 22, 12, 41, 297)
        '
        'btnSearch
        '
        Me.btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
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
        Me.btnSearch.Location = New System.Drawing.Point(902, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(87, 30)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnClear.Border.Color = System.Drawing.Color.DimGray
        Me.btnClear.Border.ModeOn = True
        Me.btnClear.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnClear.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnClear.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnClear.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnClear.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.ImageIndex = 0
        Me.btnClear.IsClicked = False
        Me.btnClear.Location = New System.Drawing.Point(902, 53)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(87, 30)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'cboUnderGroup
        '
        Me.cboUnderGroup.DataFillProperty.Sql = Nothing
        Me.cboUnderGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUnderGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnderGroup.IntegralHeight = False
        Me.cboUnderGroup.Location = New System.Drawing.Point(359, 11)
        Me.cboUnderGroup.Name = "cboUnderGroup"
        Me.cboUnderGroup.Size = New System.Drawing.Size(172, 30)
        Me.cboUnderGroup.TabIndex = 102
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(258, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 24)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "Route"
        '
        'CboBox1
        '
        Me.CboBox1.DataFillProperty.Sql = Nothing
        Me.CboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBox1.IntegralHeight = False
        Me.CboBox1.Location = New System.Drawing.Point(359, 49)
        Me.CboBox1.Name = "CboBox1"
        Me.CboBox1.Size = New System.Drawing.Size(172, 30)
        Me.CboBox1.TabIndex = 104
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(258, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 24)
        Me.Label4.TabIndex = 105
        Me.Label4.Text = "Salesman"
        '
        'CboBox2
        '
        Me.CboBox2.DataFillProperty.Sql = Nothing
        Me.CboBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBox2.IntegralHeight = False
        Me.CboBox2.Location = New System.Drawing.Point(688, 50)
        Me.CboBox2.Name = "CboBox2"
        Me.CboBox2.Size = New System.Drawing.Size(172, 30)
        Me.CboBox2.TabIndex = 108
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(587, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 24)
        Me.Label5.TabIndex = 109
        Me.Label5.Text = "Salesman"
        '
        'CboBox3
        '
        Me.CboBox3.DataFillProperty.Sql = Nothing
        Me.CboBox3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBox3.IntegralHeight = False
        Me.CboBox3.Location = New System.Drawing.Point(688, 12)
        Me.CboBox3.Name = "CboBox3"
        Me.CboBox3.Size = New System.Drawing.Size(172, 30)
        Me.CboBox3.TabIndex = 106
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(587, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 24)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "MFG by"
        '
        'frmStockAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1001, 489)
        Me.Controls.Add(Me.CboBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CboBox3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CboBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboUnderGroup)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtTo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtFrom)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "frmStockAnalysis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sales Analysis"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents dtFrom As HisabSys.Controls.DateTimePicker
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents dtTo As HisabSys.Controls.DateTimePicker
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents btnClear As HisabSys.Controls.CButton
    Friend WithEvents cboUnderGroup As HisabSys.Controls.CboBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents CboBox1 As HisabSys.Controls.CboBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents CboBox2 As HisabSys.Controls.CboBox
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents CboBox3 As HisabSys.Controls.CboBox
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
End Class
End Namespace
