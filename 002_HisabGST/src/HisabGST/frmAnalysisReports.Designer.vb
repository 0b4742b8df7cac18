Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalysisReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnalysisReports))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.tabOtherReports = New System.Windows.Forms.TabControl()
        Me.GST_1 = New System.Windows.Forms.TabPage()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.ListBoxAnalysis = New System.Windows.Forms.ListBox()
        Me.btnPrint1 = New HisabSys.Controls.CButton()
        Me.BtnExit1 = New HisabSys.Controls.CButton()
        Me.tabOtherReports.SuspendLayout()
        Me.GST_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        '
        'tabOtherReports
        '
        Me.tabOtherReports.Controls.Add(Me.GST_1)
        Me.tabOtherReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabOtherReports.HotTrack = True
        Me.tabOtherReports.ItemSize = New System.Drawing.Size(225, 35)
        Me.tabOtherReports.Location = New System.Drawing.Point(4, 5)
        Me.tabOtherReports.Name = "tabOtherReports"
        Me.tabOtherReports.SelectedIndex = 0
        Me.tabOtherReports.Size = New System.Drawing.Size(581, 408)
        Me.tabOtherReports.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabOtherReports.TabIndex = 4
        '
        'GST_1
        '
        Me.GST_1.Controls.Add(Me.btnExit)
        Me.GST_1.Controls.Add(Me.btnPrint)
        Me.GST_1.Controls.Add(Me.ListBoxAnalysis)
        Me.GST_1.Location = New System.Drawing.Point(4, 39)
        Me.GST_1.Name = "GST_1"
        Me.GST_1.Padding = New System.Windows.Forms.Padding(3)
        Me.GST_1.Size = New System.Drawing.Size(573, 365)
        Me.GST_1.TabIndex = 0
        Me.GST_1.Text = "Profit Analysis"
        Me.GST_1.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.Corners.All = CType(3, Short)
        Me.btnExit.Corners.LowerLeft = CType(3, Short)
        Me.btnExit.Corners.LowerRight = CType(3, Short)
        Me.btnExit.Corners.UpperLeft = CType(3, Short)
        Me.btnExit.Corners.UpperRight = CType(3, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(435, 326)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(132, 33)
        Me.btnExit.TabIndex = 26
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.Corners.All = CType(3, Short)
        Me.btnPrint.Corners.LowerLeft = CType(3, Short)
        Me.btnPrint.Corners.LowerRight = CType(3, Short)
        Me.btnPrint.Corners.UpperLeft = CType(3, Short)
        Me.btnPrint.Corners.UpperRight = CType(3, Short)
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(297, 326)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(132, 33)
        Me.btnPrint.TabIndex = 25
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'ListBoxAnalysis
        '
        Me.ListBoxAnalysis.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxAnalysis.FormattingEnabled = True
        Me.ListBoxAnalysis.ItemHeight = 24
        Me.ListBoxAnalysis.Items.AddRange(New Object() {"Sale bill wise profit", "Manufacture wise profit", "Manufacturer wise period wise purchase"})
        Me.ListBoxAnalysis.Location = New System.Drawing.Point(3, 3)
        Me.ListBoxAnalysis.Name = "ListBoxAnalysis"
        Me.ListBoxAnalysis.Size = New System.Drawing.Size(564, 316)
        Me.ListBoxAnalysis.TabIndex = 7
        '
        'btnPrint1
        '
        Me.btnPrint1.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnPrint1.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint1.Border.ModeOn = True
        Me.btnPrint1.Corners.All = CType(3, Short)
        Me.btnPrint1.Corners.LowerLeft = CType(3, Short)
        Me.btnPrint1.Corners.LowerRight = CType(3, Short)
        Me.btnPrint1.Corners.UpperLeft = CType(3, Short)
        Me.btnPrint1.Corners.UpperRight = CType(3, Short)
        Me.btnPrint1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint1.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnPrint1.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnPrint1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrint1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint1.ForeColor = System.Drawing.Color.Black
        Me.btnPrint1.ImageIndex = 0
        Me.btnPrint1.IsClicked = False
        Me.btnPrint1.Location = New System.Drawing.Point(1, 0)
        Me.btnPrint1.Name = "btnPrint1"
        Me.btnPrint1.Size = New System.Drawing.Size(132, 33)
        Me.btnPrint1.TabIndex = 3
        Me.btnPrint1.Text = "&Print"
        Me.btnPrint1.UseVisualStyleBackColor = True
        '
        'BtnExit1
        '
        Me.BtnExit1.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.BtnExit1.Border.Color = System.Drawing.Color.DimGray
        Me.BtnExit1.Border.ModeOn = True
        Me.BtnExit1.Corners.All = CType(3, Short)
        Me.BtnExit1.Corners.LowerLeft = CType(3, Short)
        Me.BtnExit1.Corners.LowerRight = CType(3, Short)
        Me.BtnExit1.Corners.UpperLeft = CType(3, Short)
        Me.BtnExit1.Corners.UpperRight = CType(3, Short)
        Me.BtnExit1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.BtnExit1.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.BtnExit1.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.BtnExit1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.BtnExit1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BtnExit1.ForeColor = System.Drawing.Color.Black
        Me.BtnExit1.ImageIndex = 0
        Me.BtnExit1.IsClicked = False
        Me.BtnExit1.Location = New System.Drawing.Point(1, 34)
        Me.BtnExit1.Name = "BtnExit1"
        Me.BtnExit1.Size = New System.Drawing.Size(132, 33)
        Me.BtnExit1.TabIndex = 5
        Me.BtnExit1.Text = "E&xit"
        Me.BtnExit1.UseVisualStyleBackColor = True
        '
        'frmAnalysisReports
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
        Me.ClientSize = New System.Drawing.Size(591, 413)
        Me.Controls.Add(Me.tabOtherReports)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAnalysisReports"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Analysis Reports"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.tabOtherReports, 0)
        Me.tabOtherReports.ResumeLayout(False)
        Me.GST_1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents tabOtherReports As System.Windows.Forms.TabControl
    Friend WithEvents btnPrint1 As HisabSys.Controls.CButton
    Friend WithEvents BtnExit1 As HisabSys.Controls.CButton
    Friend WithEvents GST_1 As System.Windows.Forms.TabPage
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents ListBoxAnalysis As ListBox
End Class
End Namespace
