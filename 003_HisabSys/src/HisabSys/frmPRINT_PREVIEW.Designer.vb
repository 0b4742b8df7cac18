Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPRINT_PREVIEW
    Inherits oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            If oDVG IsNot Nothing Then oDVG.Dispose()
        End If
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
                If streamToPrint IsNot Nothing Then
                    streamToPrint.Close()
                    streamToPrint.Dispose()
                    streamToPrint = Nothing
                End If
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPRINT_PREVIEW))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label1 = New HisabSys.Controls.LabelSp
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.LblAdv1 = New HisabSys.Controls.LabelSp
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lnkExcel = New System.Windows.Forms.LinkLabel
        Me.lnkDos = New System.Windows.Forms.LinkLabel
        Me.chkDvg = New HisabSys.Controls.ChkBox
        Me.btnDOS = New System.Windows.Forms.Button
        Me.BtnPrint = New System.Windows.Forms.Button
        Me.ChkShowPrinter1 = New HisabSys.Controls.ChkBox
        Me.cboPageView1 = New System.Windows.Forms.ComboBox
        Me.cboZoom1 = New System.Windows.Forms.ComboBox
        Me.btnClose = New HisabSys.Controls.CButton
        Me.lblREPORT_TITLE1 = New HisabSys.Controls.LabelSp
        Me.Panel2 = New HisabSys.Controls.Panel
        Me.tDosDVG = New HisabSys.Controls.DataGridViewBase
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.tDosDVG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblAdv1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboPageView1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboZoom1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblREPORT_TITLE1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PrintPreviewControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(692, 566)
        Me.SplitContainer1.SplitterDistance = 45
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(249, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Label1"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(200, 23)
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(45, 20)
        Me.NumericUpDown1.TabIndex = 6
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LblAdv1
        '
        Me.LblAdv1.AutoSize = True
        Me.LblAdv1.Location = New System.Drawing.Point(164, 27)
        Me.LblAdv1.Name = "LblAdv1"
        Me.LblAdv1.Size = New System.Drawing.Size(35, 13)
        Me.LblAdv1.TabIndex = 12
        Me.LblAdv1.Text = "Page:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lnkExcel)
        Me.Panel1.Controls.Add(Me.lnkDos)
        Me.Panel1.Controls.Add(Me.chkDvg)
        Me.Panel1.Controls.Add(Me.btnDOS)
        Me.Panel1.Controls.Add(Me.BtnPrint)
        Me.Panel1.Controls.Add(Me.ChkShowPrinter1)
        Me.Panel1.Location = New System.Drawing.Point(420, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(243, 42)
        Me.Panel1.TabIndex = 15
        '
        'lnkExcel
        '
        Me.lnkExcel.AutoSize = True
        Me.lnkExcel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkExcel.LinkColor = System.Drawing.Color.Green
        Me.lnkExcel.Location = New System.Drawing.Point(121, 21)
        Me.lnkExcel.Name = "lnkExcel"
        Me.lnkExcel.Size = New System.Drawing.Size(37, 16)
        Me.lnkExcel.TabIndex = 10
        Me.lnkExcel.TabStop = True
        Me.lnkExcel.Text = "Excel"
        Me.lnkExcel.Visible = False
        '
        'lnkDos
        '
        Me.lnkDos.AutoSize = True
        Me.lnkDos.Location = New System.Drawing.Point(7, 23)
        Me.lnkDos.Name = "lnkDos"
        Me.lnkDos.Size = New System.Drawing.Size(61, 13)
        Me.lnkDos.TabIndex = 9
        Me.lnkDos.TabStop = True
        Me.lnkDos.Text = "Direct DOS"
        Me.lnkDos.Visible = False
        '
        'chkDvg
        '
        Me.chkDvg.AutoSize = True
        Me.chkDvg.Location = New System.Drawing.Point(91, 22)
        Me.chkDvg.Name = "chkDvg"
        Me.chkDvg.Size = New System.Drawing.Size(64, 17)
        Me.chkDvg.TabIndex = 8
        Me.chkDvg.Text = "Pre&view"
        Me.chkDvg.TextForNormal = "Pre&view"
        Me.chkDvg.UseVisualStyleBackColor = True
        Me.chkDvg.Visible = False
        '
        'btnDOS
        '
        Me.btnDOS.BackColor = System.Drawing.Color.Black
        Me.btnDOS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.btnDOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDOS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDOS.ForeColor = System.Drawing.Color.Lime
        Me.btnDOS.Image = My.Resources.Resources.Print
        Me.btnDOS.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDOS.Location = New System.Drawing.Point(158, 0)
        Me.btnDOS.Name = "btnDOS"
        Me.btnDOS.Size = New System.Drawing.Size(42, 41)
        Me.btnDOS.TabIndex = 6
        Me.btnDOS.Text = "&DOS"
        Me.btnDOS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDOS.UseVisualStyleBackColor = False
        Me.btnDOS.Visible = False
        '
        'BtnPrint
        '
        Me.BtnPrint.Image = My.Resources.Resources.Print
        Me.BtnPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnPrint.Location = New System.Drawing.Point(201, 0)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(42, 41)
        Me.BtnPrint.TabIndex = 4
        Me.BtnPrint.Text = "&Print"
        Me.BtnPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnPrint.UseVisualStyleBackColor = True
        '
        'ChkShowPrinter1
        '
        Me.ChkShowPrinter1.AutoSize = True
        Me.ChkShowPrinter1.Location = New System.Drawing.Point(9, 2)
        Me.ChkShowPrinter1.Name = "ChkShowPrinter1"
        Me.ChkShowPrinter1.Size = New System.Drawing.Size(148, 17)
        Me.ChkShowPrinter1.TabIndex = 5
        Me.ChkShowPrinter1.Text = "&Show Printer (before print)"
        Me.ChkShowPrinter1.TextChecked = "&Show Printer (before print)"
        Me.ChkShowPrinter1.TextForNormal = "&Show Printer (before print)"
        Me.ChkShowPrinter1.UseVisualStyleBackColor = True
        '
        'cboPageView1
        '
        Me.cboPageView1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPageView1.FormattingEnabled = True
        Me.cboPageView1.Items.AddRange(New Object() {"One Page", "Two Pages", "Three Pages", "Four Pages", "Six Pages"})
        Me.cboPageView1.Location = New System.Drawing.Point(62, 22)
        Me.cboPageView1.Name = "cboPageView1"
        Me.cboPageView1.Size = New System.Drawing.Size(90, 21)
        Me.cboPageView1.TabIndex = 14
        '
        'cboZoom1
        '
        Me.cboZoom1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZoom1.FormattingEnabled = True
        Me.cboZoom1.Items.AddRange(New Object() {"Auto", "500%", "200%", "150%", "100%", "75%", "50%", "25%", "10%"})
        Me.cboZoom1.Location = New System.Drawing.Point(7, 22)
        Me.cboZoom1.Name = "cboZoom1"
        Me.cboZoom1.Size = New System.Drawing.Size(51, 21)
        Me.cboZoom1.TabIndex = 13
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.Border.BorderStyle = eBorderStyle.Custom
        Me.btnClose.Border.Color = System.Drawing.Color.DimGray
        Me.btnClose.Border.ModeOn = True
        Me.btnClose.Corners.All = CType(0, Short)
        Me.btnClose.Corners.LowerLeft = CType(0, Short)
        Me.btnClose.Corners.LowerRight = CType(0, Short)
        Me.btnClose.Corners.UpperLeft = CType(0, Short)
        Me.btnClose.Corners.UpperRight = CType(0, Short)
        Me.btnClose.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnClose.FillColor.FillType = eFillType.GradientLinear
        Me.btnClose.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.ImageIndex = 0
        Me.btnClose.IsClicked = False
        Me.btnClose.Location = New System.Drawing.Point(665, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(25, 41)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "X"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblREPORT_TITLE1
        '
        Me.lblREPORT_TITLE1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblREPORT_TITLE1.ForeColor = System.Drawing.Color.Navy
        Me.lblREPORT_TITLE1.Location = New System.Drawing.Point(4, 4)
        Me.lblREPORT_TITLE1.Name = "lblREPORT_TITLE1"
        Me.lblREPORT_TITLE1.Size = New System.Drawing.Size(549, 17)
        Me.lblREPORT_TITLE1.TabIndex = 0
        Me.lblREPORT_TITLE1.Text = "lblREPORT_TITLE1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Bisque
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Controls.Add(Me.tDosDVG)
        Me.Panel2.Location = New System.Drawing.Point(5, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(297, 209)
        Me.Panel2.TabIndex = 1
        Me.Panel2.Visible = False
        '
        'tDosDVG
        '
        Me.tDosDVG._RayDefaultState = False
        Me.tDosDVG.AlternateForeColor = System.Drawing.Color.Empty
        Me.tDosDVG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.tDosDVG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tDosDVG.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tDosDVG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tDosDVG.DefaultCellStyle = DataGridViewCellStyle3
        Me.tDosDVG.Location = New System.Drawing.Point(35, 12)
        Me.tDosDVG.Name = "tDosDVG"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tDosDVG.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.tDosDVG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.tDosDVG.Size = New System.Drawing.Size(240, 194)
        Me.tDosDVG.TabIndex = 0
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PrintPreviewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(0, 0)
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(692, 520)
        Me.PrintPreviewControl1.TabIndex = 0
        '
        'frmPRINT_PREVIEW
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
        Me.ClientSize = New System.Drawing.Size(692, 566)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPRINT_PREVIEW"
        Me.Opacity = 1
        Me.Text = "frmPRINT_PREVIEW"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.tDosDVG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BtnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As HisabSys.Controls.CButton
    Friend WithEvents lblREPORT_TITLE1 As HisabSys.Controls.LabelSp
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents ChkShowPrinter1 As HisabSys.Controls.ChkBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblAdv1 As HisabSys.Controls.LabelSp
    Friend WithEvents cboZoom1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPageView1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDOS As System.Windows.Forms.Button
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents tDosDVG As HisabSys.Controls.DataGridViewBase
    Friend WithEvents chkDvg As HisabSys.Controls.ChkBox
    Friend WithEvents lnkDos As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkExcel As System.Windows.Forms.LinkLabel
End Class
End Namespace
