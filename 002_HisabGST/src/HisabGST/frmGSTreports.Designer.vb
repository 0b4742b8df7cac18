Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGSTreports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGSTreports))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.tabOtherReports = New System.Windows.Forms.TabControl()
        Me.GST_1 = New System.Windows.Forms.TabPage()
        Me.btnPreriodicWaybill = New HisabSys.Controls.CButton()
        Me.btnPeriodicGST = New HisabSys.Controls.CButton()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.btnExportCSV = New HisabSys.Controls.CButton()
        Me.btnCheck = New HisabSys.Controls.CButton()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnPrintGSTR1 = New HisabSys.Controls.CButton()
        Me.ListBoxGstr1 = New System.Windows.Forms.ListBox()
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
        Me.tabOtherReports.Size = New System.Drawing.Size(904, 408)
        Me.tabOtherReports.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabOtherReports.TabIndex = 4
        '
        'GST_1
        '
        Me.GST_1.Controls.Add(Me.btnPreriodicWaybill)
        Me.GST_1.Controls.Add(Me.btnPeriodicGST)
        Me.GST_1.Controls.Add(Me.Label2)
        Me.GST_1.Controls.Add(Me.btnExportCSV)
        Me.GST_1.Controls.Add(Me.btnCheck)
        Me.GST_1.Controls.Add(Me.cboCrAc)
        Me.GST_1.Controls.Add(Me.Label1)
        Me.GST_1.Controls.Add(Me.btnExit)
        Me.GST_1.Controls.Add(Me.btnPrintGSTR1)
        Me.GST_1.Controls.Add(Me.ListBoxGstr1)
        Me.GST_1.Location = New System.Drawing.Point(4, 39)
        Me.GST_1.Name = "GST_1"
        Me.GST_1.Padding = New System.Windows.Forms.Padding(3)
        Me.GST_1.Size = New System.Drawing.Size(896, 365)
        Me.GST_1.TabIndex = 0
        Me.GST_1.Text = "GST Returns"
        Me.GST_1.UseVisualStyleBackColor = True
        '
        'btnPreriodicWaybill
        '
        Me.btnPreriodicWaybill.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        DirectCast(Me.btnPreriodicWaybill.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPreriodicWaybill.Border.ModeOn = True
        Me.btnPreriodicWaybill.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPreriodicWaybill.FillColor.FillColorB = System.Drawing.Color.DarkViolet
        Me.btnPreriodicWaybill.FillColor.FillColorC = System.Drawing.Color.Crimson
        Me.btnPreriodicWaybill.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPreriodicWaybill.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPreriodicWaybill.ForeColor = System.Drawing.Color.White
        Me.btnPreriodicWaybill.ImageIndex = 0
        Me.btnPreriodicWaybill.IsClicked = False
        Me.btnPreriodicWaybill.Location = New System.Drawing.Point(6, 300)
        Me.btnPreriodicWaybill.Name = "btnPreriodicWaybill"
        Me.btnPreriodicWaybill.Size = New System.Drawing.Size(310, 41)
        Me.btnPreriodicWaybill.TabIndex = 35
        Me.btnPreriodicWaybill.Text = "Periodic Waybill to CSV"
        Me.btnPreriodicWaybill.UseVisualStyleBackColor = True
        '
        'btnPeriodicGST
        '
        Me.btnPeriodicGST.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        DirectCast(Me.btnPeriodicGST.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPeriodicGST.Border.ModeOn = True
        Me.btnPeriodicGST.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPeriodicGST.FillColor.FillColorB = System.Drawing.Color.LimeGreen
        Me.btnPeriodicGST.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnPeriodicGST.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPeriodicGST.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPeriodicGST.ForeColor = System.Drawing.Color.White
        Me.btnPeriodicGST.ImageIndex = 0
        Me.btnPeriodicGST.IsClicked = False
        Me.btnPeriodicGST.Location = New System.Drawing.Point(6, 253)
        Me.btnPeriodicGST.Name = "btnPeriodicGST"
        Me.btnPeriodicGST.Size = New System.Drawing.Size(310, 41)
        Me.btnPeriodicGST.TabIndex = 35
        Me.btnPeriodicGST.Text = "Periodic Sale Purchase to CSV"
        Me.btnPeriodicGST.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(515, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(217, 23)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Return for the month of"
        '
        'btnExportCSV
        '
        Me.btnExportCSV.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        DirectCast(Me.btnExportCSV.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnExportCSV.Border.ModeOn = True
        Me.btnExportCSV.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExportCSV.FillColor.FillColorB = System.Drawing.Color.LimeGreen
        Me.btnExportCSV.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnExportCSV.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExportCSV.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExportCSV.ForeColor = System.Drawing.Color.White
        Me.btnExportCSV.ImageIndex = 0
        Me.btnExportCSV.IsClicked = False
        Me.btnExportCSV.Location = New System.Drawing.Point(515, 250)
        Me.btnExportCSV.Name = "btnExportCSV"
        Me.btnExportCSV.Size = New System.Drawing.Size(364, 41)
        Me.btnExportCSV.TabIndex = 31
        Me.btnExportCSV.Text = "Export to CSV"
        Me.btnExportCSV.UseVisualStyleBackColor = True
        '
        'btnCheck
        '
        Me.btnCheck.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        DirectCast(Me.btnCheck.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnCheck.Border.ModeOn = True
        Me.btnCheck.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCheck.FillColor.FillColorB = System.Drawing.Color.Maroon
        Me.btnCheck.FillColor.FillColorC = System.Drawing.Color.SaddleBrown
        Me.btnCheck.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCheck.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCheck.ForeColor = System.Drawing.Color.White
        Me.btnCheck.ImageIndex = 0
        Me.btnCheck.IsClicked = False
        Me.btnCheck.Location = New System.Drawing.Point(519, 203)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(364, 41)
        Me.btnCheck.TabIndex = 28
        Me.btnCheck.Text = "Check Customer GSTN status before Export"
        Me.btnCheck.UseVisualStyleBackColor = True
        '
        'cboCrAc
        '
        Me.cboCrAc.DataFillProperty.Sql = Nothing
        Me.cboCrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrAc.EntryValidity.ShowErrorIcon = False
        Me.cboCrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrAc.IntegralHeight = False
        Me.cboCrAc.IsChangedByDesigner = True
        Me.cboCrAc.Location = New System.Drawing.Point(738, 12)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.NextKey = HisabSys.eNextByTab.Single
        Me.cboCrAc.Size = New System.Drawing.Size(131, 30)
        Me.cboCrAc.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(563, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 23)
        Me.Label1.TabIndex = 5
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        DirectCast(Me.btnExit.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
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
        Me.btnExit.Location = New System.Drawing.Point(747, 324)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(132, 33)
        Me.btnExit.TabIndex = 26
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnPrintGSTR1
        '
        Me.btnPrintGSTR1.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        DirectCast(Me.btnPrintGSTR1.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPrintGSTR1.Border.ModeOn = True
        Me.btnPrintGSTR1.Corners.All = CType(3, Short)
        Me.btnPrintGSTR1.Corners.LowerLeft = CType(3, Short)
        Me.btnPrintGSTR1.Corners.LowerRight = CType(3, Short)
        Me.btnPrintGSTR1.Corners.UpperLeft = CType(3, Short)
        Me.btnPrintGSTR1.Corners.UpperRight = CType(3, Short)
        Me.btnPrintGSTR1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrintGSTR1.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnPrintGSTR1.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnPrintGSTR1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrintGSTR1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrintGSTR1.ForeColor = System.Drawing.Color.Black
        Me.btnPrintGSTR1.ImageIndex = 0
        Me.btnPrintGSTR1.IsClicked = False
        Me.btnPrintGSTR1.Location = New System.Drawing.Point(515, 324)
        Me.btnPrintGSTR1.Name = "btnPrintGSTR1"
        Me.btnPrintGSTR1.Size = New System.Drawing.Size(132, 33)
        Me.btnPrintGSTR1.TabIndex = 25
        Me.btnPrintGSTR1.Text = "&Print"
        Me.btnPrintGSTR1.UseVisualStyleBackColor = True
        '
        'ListBoxGstr1
        '
        Me.ListBoxGstr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxGstr1.FormattingEnabled = True
        Me.ListBoxGstr1.ItemHeight = 24
        Me.ListBoxGstr1.Items.AddRange(New Object() {"GST Computation Statement", "GST Purchase Summary for GSTR2", "GST Purchase Details for GSTR2", "GST Sales Details", "GST Sales Details Customer wise", "HSN wise Purchase"})
        Me.ListBoxGstr1.Location = New System.Drawing.Point(3, 3)
        Me.ListBoxGstr1.Name = "ListBoxGstr1"
        Me.ListBoxGstr1.Size = New System.Drawing.Size(407, 244)
        Me.ListBoxGstr1.TabIndex = 7
        '
        'btnPrint1
        '
        Me.btnPrint1.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        DirectCast(Me.btnPrint1.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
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
        DirectCast(Me.BtnExit1.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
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
        'frmGSTreports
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
        Me.ClientSize = New System.Drawing.Size(910, 425)
        Me.Controls.Add(Me.tabOtherReports)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmGSTreports"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GST Reports"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.tabOtherReports, 0)
        Me.tabOtherReports.ResumeLayout(False)
        Me.GST_1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents tabOtherReports As TabControl
    Friend WithEvents btnPrint1 As HisabSys.Controls.CButton
    Friend WithEvents BtnExit1 As HisabSys.Controls.CButton
    Friend WithEvents GST_1 As TabPage
    Friend WithEvents btnExportCSV As HisabSys.Controls.CButton
    Friend WithEvents btnCheck As HisabSys.Controls.CButton
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnPrintGSTR1 As HisabSys.Controls.CButton
    Friend WithEvents ListBoxGstr1 As ListBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents btnPeriodicGST As HisabSys.Controls.CButton
    Friend WithEvents btnPreriodicWaybill As HisabSys.Controls.CButton
End Class
End Namespace
