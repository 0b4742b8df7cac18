Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCombindAccountsAnalysis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCombindAccountsAnalysis))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.AccID4 = New HisabSys.Controls.TxtBox()
        Me.CompID4 = New HisabSys.Controls.TxtBox()
        Me.AccID3 = New HisabSys.Controls.TxtBox()
        Me.CompID3 = New HisabSys.Controls.TxtBox()
        Me.AccID2 = New HisabSys.Controls.TxtBox()
        Me.CompID2 = New HisabSys.Controls.TxtBox()
        Me.AccID1 = New HisabSys.Controls.TxtBox()
        Me.CompID1 = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.Label12 = New HisabSys.Controls.Label()
        Me.Label7 = New HisabSys.Controls.Label()
        Me.Label8 = New HisabSys.Controls.Label()
        Me.Label9 = New HisabSys.Controls.Label()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.Label6 = New HisabSys.Controls.Label()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Label1 = New HisabSys.Controls.Label()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Location = New System.Drawing.Point(12, 122)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(977, 440)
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
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(629, 124)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(76, 30)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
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
        Me.btnSearch.Location = New System.Drawing.Point(913, 26)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(76, 65)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel1.Controls.Add(Me.AccID4)
        Me.Panel1.Controls.Add(Me.CompID4)
        Me.Panel1.Controls.Add(Me.AccID3)
        Me.Panel1.Controls.Add(Me.CompID3)
        Me.Panel1.Controls.Add(Me.AccID2)
        Me.Panel1.Controls.Add(Me.CompID2)
        Me.Panel1.Controls.Add(Me.AccID1)
        Me.Panel1.Controls.Add(Me.CompID1)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(13, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(889, 113)
        Me.Panel1.TabIndex = 4
        '
        'AccID4
        '
        Me.AccID4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.AccID4.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.AccID4.EntryRange.DateMax = New Date(CType(0, Long))
        Me.AccID4.EntryRange.DateMin = New Date(CType(0, Long))
        Me.AccID4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccID4.Location = New System.Drawing.Point(814, 77)
        Me.AccID4.Name = "AccID4"
        Me.AccID4.Size = New System.Drawing.Size(67, 29)
        Me.AccID4.TabIndex = 7
        '
        'CompID4
        '
        Me.CompID4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CompID4.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CompID4.EntryRange.DateMax = New Date(CType(0, Long))
        Me.CompID4.EntryRange.DateMin = New Date(CType(0, Long))
        Me.CompID4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompID4.Location = New System.Drawing.Point(814, 41)
        Me.CompID4.Name = "CompID4"
        Me.CompID4.Size = New System.Drawing.Size(67, 29)
        Me.CompID4.TabIndex = 6
        '
        'AccID3
        '
        Me.AccID3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.AccID3.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.AccID3.EntryRange.DateMax = New Date(CType(0, Long))
        Me.AccID3.EntryRange.DateMin = New Date(CType(0, Long))
        Me.AccID3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccID3.Location = New System.Drawing.Point(581, 77)
        Me.AccID3.Name = "AccID3"
        Me.AccID3.Size = New System.Drawing.Size(67, 29)
        Me.AccID3.TabIndex = 5
        '
        'CompID3
        '
        Me.CompID3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CompID3.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CompID3.EntryRange.DateMax = New Date(CType(0, Long))
        Me.CompID3.EntryRange.DateMin = New Date(CType(0, Long))
        Me.CompID3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompID3.Location = New System.Drawing.Point(581, 41)
        Me.CompID3.Name = "CompID3"
        Me.CompID3.Size = New System.Drawing.Size(67, 29)
        Me.CompID3.TabIndex = 4
        '
        'AccID2
        '
        Me.AccID2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.AccID2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.AccID2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.AccID2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.AccID2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccID2.Location = New System.Drawing.Point(352, 77)
        Me.AccID2.Name = "AccID2"
        Me.AccID2.Size = New System.Drawing.Size(67, 29)
        Me.AccID2.TabIndex = 3
        '
        'CompID2
        '
        Me.CompID2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CompID2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CompID2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.CompID2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.CompID2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompID2.Location = New System.Drawing.Point(352, 41)
        Me.CompID2.Name = "CompID2"
        Me.CompID2.Size = New System.Drawing.Size(67, 29)
        Me.CompID2.TabIndex = 2
        '
        'AccID1
        '
        Me.AccID1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.AccID1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.AccID1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.AccID1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.AccID1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccID1.Location = New System.Drawing.Point(138, 76)
        Me.AccID1.Name = "AccID1"
        Me.AccID1.Size = New System.Drawing.Size(67, 29)
        Me.AccID1.TabIndex = 1
        '
        'CompID1
        '
        Me.CompID1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CompID1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CompID1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.CompID1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.CompID1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompID1.Location = New System.Drawing.Point(138, 40)
        Me.CompID1.Name = "CompID1"
        Me.CompID1.Size = New System.Drawing.Size(67, 29)
        Me.CompID1.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(672, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(127, 23)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Account ID"
        '
        'Label11
        '
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(672, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(127, 23)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Company ID"
        '
        'Label12
        '
        Me.Label12.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(672, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(127, 23)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Company - 4"
        '
        'Label7
        '
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(448, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(127, 23)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Account ID"
        '
        'Label8
        '
        Me.Label8.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(448, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(127, 23)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Company ID"
        '
        'Label9
        '
        Me.Label9.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(448, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(127, 23)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Company - 3"
        '
        'Label4
        '
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(229, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 23)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Account ID"
        '
        'Label5
        '
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(229, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 23)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Company ID"
        '
        'Label6
        '
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(229, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 23)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Company - 2"
        '
        'Label3
        '
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(127, 23)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Account ID"
        '
        'Label2
        '
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 23)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Company ID"
        '
        'Label1
        '
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 23)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Company - 1"
        '
        'frmCombindAccountsAnalysis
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
        Me.ClientSize = New System.Drawing.Size(1001, 567)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GridControl1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.MaximizeBox = True
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = True
        Me.Name = "frmCombindAccountsAnalysis"
        Me.Opacity = 1D
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Accounts Analysis"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.GridControl1, 0)
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.btnSearch, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents AccID4 As HisabSys.Controls.TxtBox
    Friend WithEvents CompID4 As HisabSys.Controls.TxtBox
    Friend WithEvents AccID3 As HisabSys.Controls.TxtBox
    Friend WithEvents CompID3 As HisabSys.Controls.TxtBox
    Friend WithEvents AccID2 As HisabSys.Controls.TxtBox
    Friend WithEvents CompID2 As HisabSys.Controls.TxtBox
    Friend WithEvents AccID1 As HisabSys.Controls.TxtBox
    Friend WithEvents CompID1 As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents Label12 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents Label8 As HisabSys.Controls.Label
    Friend WithEvents Label9 As HisabSys.Controls.Label
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents Label6 As HisabSys.Controls.Label
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Label1 As HisabSys.Controls.Label
End Class
End Namespace
