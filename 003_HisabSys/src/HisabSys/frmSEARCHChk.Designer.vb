Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSEARCHChk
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
        Me.components = New System.ComponentModel.Container
        Dim CFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints3 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints4 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints5 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints6 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints7 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints8 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints9 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim CFocalPoints10 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSEARCHChk))
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnUnChkAll = New HisabSys.Controls.CButton
        Me.btnCancel = New HisabSys.Controls.CButton
        Me.btnOk = New HisabSys.Controls.CButton
        Me.btnInvert = New HisabSys.Controls.CButton
        Me.btnChkAll = New HisabSys.Controls.CButton
        Me.lblCOUNT1 = New HisabSys.Controls.LabelSp
        Me.txtFIND1 = New HisabSys.Controls.TxtBox
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckedListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(0, 0)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(274, 242)
        Me.CheckedListBox1.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 41)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckedListBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnUnChkAll)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnOk)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnInvert)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnChkAll)
        Me.SplitContainer1.Size = New System.Drawing.Size(274, 275)
        Me.SplitContainer1.SplitterDistance = 240
        Me.SplitContainer1.TabIndex = 3
        '
        'btnUnChkAll
        '
        Me.btnUnChkAll.Border.Color = System.Drawing.Color.DimGray
        Me.btnUnChkAll.Border.ModeOn = True
        Me.btnUnChkAll.Corners.All = CType(0, Short)
        Me.btnUnChkAll.Corners.LowerLeft = CType(0, Short)
        Me.btnUnChkAll.Corners.LowerRight = CType(0, Short)
        Me.btnUnChkAll.Corners.UpperLeft = CType(0, Short)
        Me.btnUnChkAll.Corners.UpperRight = CType(0, Short)
        Me.btnUnChkAll.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnUnChkAll.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnUnChkAll.FillColor.FillColorA = System.Drawing.Color.PaleGreen
        Me.btnUnChkAll.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnUnChkAll.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnUnChkAll.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints1.CenterPtX = 0.5!
        CFocalPoints1.CenterPtY = 0.5!
        CFocalPoints1.FocusPtX = 0.0!
        CFocalPoints1.FocusPtY = 0.0!
        Me.btnUnChkAll.FillColor.FocalPoints = CFocalPoints1
        Me.btnUnChkAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnChkAll.ForeColor = System.Drawing.Color.White
        Me.btnUnChkAll.ImageIndex = 0
        Me.btnUnChkAll.IsClicked = False
        Me.btnUnChkAll.Location = New System.Drawing.Point(52, 6)
        Me.btnUnChkAll.Name = "btnUnChkAll"
        Me.btnUnChkAll.Size = New System.Drawing.Size(61, 20)
        Me.btnUnChkAll.TabIndex = 1
        Me.btnUnChkAll.Text = "&UnChk All"
        '
        'btnCancel
        '
        Me.btnCancel.Border.Color = System.Drawing.Color.DimGray
        Me.btnCancel.Border.ModeOn = True
        Me.btnCancel.Corners.All = CType(0, Short)
        Me.btnCancel.Corners.LowerLeft = CType(0, Short)
        Me.btnCancel.Corners.LowerRight = CType(0, Short)
        Me.btnCancel.Corners.UpperLeft = CType(0, Short)
        Me.btnCancel.Corners.UpperRight = CType(0, Short)
        Me.btnCancel.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnCancel.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints3.CenterPtX = 0.5!
        CFocalPoints3.CenterPtY = 0.5!
        CFocalPoints3.FocusPtX = 0.0!
        CFocalPoints3.FocusPtY = 0.0!
        Me.btnCancel.FillColor.FocalPoints = CFocalPoints3
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.IsClicked = False
        Me.btnCancel.Location = New System.Drawing.Point(217, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(52, 20)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btnOk
        '
        Me.btnOk.Border.Color = System.Drawing.Color.DimGray
        Me.btnOk.Border.ModeOn = True
        Me.btnOk.Corners.All = CType(0, Short)
        Me.btnOk.Corners.LowerLeft = CType(0, Short)
        Me.btnOk.Corners.LowerRight = CType(0, Short)
        Me.btnOk.Corners.UpperLeft = CType(0, Short)
        Me.btnOk.Corners.UpperRight = CType(0, Short)
        Me.btnOk.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnOk.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints4.CenterPtX = 0.5!
        CFocalPoints4.CenterPtY = 0.5!
        CFocalPoints4.FocusPtX = 0.0!
        CFocalPoints4.FocusPtY = 0.0!
        Me.btnOk.FillColor.FocalPoints = CFocalPoints4
        Me.btnOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.ImageIndex = 0
        Me.btnOk.IsClicked = False
        Me.btnOk.Location = New System.Drawing.Point(171, 6)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(43, 20)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&OK"
        '
        'btnInvert
        '
        Me.btnInvert.Border.Color = System.Drawing.Color.DimGray
        Me.btnInvert.Border.ModeOn = True
        Me.btnInvert.Corners.All = CType(0, Short)
        Me.btnInvert.Corners.LowerLeft = CType(0, Short)
        Me.btnInvert.Corners.LowerRight = CType(0, Short)
        Me.btnInvert.Corners.UpperLeft = CType(0, Short)
        Me.btnInvert.Corners.UpperRight = CType(0, Short)
        Me.btnInvert.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnInvert.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnInvert.FillColor.FillColorA = System.Drawing.Color.PaleGreen
        Me.btnInvert.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnInvert.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnInvert.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints2.CenterPtX = 0.5!
        CFocalPoints2.CenterPtY = 0.5!
        CFocalPoints2.FocusPtX = 0.0!
        CFocalPoints2.FocusPtY = 0.0!
        Me.btnInvert.FillColor.FocalPoints = CFocalPoints2
        Me.btnInvert.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvert.ForeColor = System.Drawing.Color.White
        Me.btnInvert.ImageIndex = 0
        Me.btnInvert.IsClicked = False
        Me.btnInvert.Location = New System.Drawing.Point(115, 6)
        Me.btnInvert.Name = "btnInvert"
        Me.btnInvert.Size = New System.Drawing.Size(47, 20)
        Me.btnInvert.TabIndex = 2
        Me.btnInvert.Text = "&Inverse"
        '
        'btnChkAll
        '
        Me.btnChkAll.Border.Color = System.Drawing.Color.DimGray
        Me.btnChkAll.Border.ModeOn = True
        Me.btnChkAll.Corners.All = CType(0, Short)
        Me.btnChkAll.Corners.LowerLeft = CType(0, Short)
        Me.btnChkAll.Corners.LowerRight = CType(0, Short)
        Me.btnChkAll.Corners.UpperLeft = CType(0, Short)
        Me.btnChkAll.Corners.UpperRight = CType(0, Short)
        Me.btnChkAll.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnChkAll.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnChkAll.FillColor.FillColorA = System.Drawing.Color.PaleGreen
        Me.btnChkAll.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnChkAll.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnChkAll.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints5.CenterPtX = 0.5!
        CFocalPoints5.CenterPtY = 0.5!
        CFocalPoints5.FocusPtX = 0.0!
        CFocalPoints5.FocusPtY = 0.0!
        Me.btnChkAll.FillColor.FocalPoints = CFocalPoints5
        Me.btnChkAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChkAll.ForeColor = System.Drawing.Color.White
        Me.btnChkAll.ImageIndex = 0
        Me.btnChkAll.IsClicked = False
        Me.btnChkAll.Location = New System.Drawing.Point(4, 6)
        Me.btnChkAll.Name = "btnChkAll"
        Me.btnChkAll.Size = New System.Drawing.Size(46, 20)
        Me.btnChkAll.TabIndex = 0
        Me.btnChkAll.Text = "Chk &All"
        '
        'lblCOUNT1
        '
        CFocalPoints6.CenterPtX = 0.5!
        CFocalPoints6.CenterPtY = 0.5!
        CFocalPoints6.FocusPtX = 0.0!
        CFocalPoints6.FocusPtY = 0.0!
        Me.lblCOUNT1.Location = New System.Drawing.Point(174, 25)
        Me.lblCOUNT1.Name = "lblCOUNT1"
        Me.lblCOUNT1.Size = New System.Drawing.Size(100, 14)
        Me.lblCOUNT1.TabIndex = 5
        Me.lblCOUNT1.Text = "lblCOUNT1"
        Me.lblCOUNT1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFIND1
        '
        Me.txtFIND1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtFIND1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtFIND1.Calculator.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints7.CenterPtX = 0.5!
        CFocalPoints7.CenterPtY = 0.5!
        CFocalPoints7.FocusPtX = 0.0!
        CFocalPoints7.FocusPtY = 0.0!
        Me.txtFIND1.Calculator.FillColor.FocalPoints = CFocalPoints7
        Me.txtFIND1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
        Me.txtFIND1.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtFIND1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtFIND1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtFIND1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFIND1.Location = New System.Drawing.Point(0, 0)
        Me.txtFIND1.Name = "txtFIND1"
        Me.txtFIND1.Size = New System.Drawing.Size(274, 22)
        Me.txtFIND1.StatusBarText.StatusBarText = Nothing
        Me.txtFIND1.TabIndex = 2
        Me.txtFIND1.TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.Ending
        '
        'frmSEARCHChk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.Corners.All = CType(0, Short)
        Me.Border.Corners.LowerLeft = CType(0, Short)
        Me.Border.Corners.LowerRight = CType(0, Short)
        Me.Border.Corners.UpperLeft = CType(0, Short)
        Me.Border.Corners.UpperRight = CType(0, Short)
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints8.CenterPtX = 0.5!
        CFocalPoints8.CenterPtY = 0.5!
        CFocalPoints8.FocusPtX = 0.0!
        CFocalPoints8.FocusPtY = 0.0!
        Me.Border.FillColor.FocalPoints = CFocalPoints8
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints9.CenterPtX = 0.5!
        CFocalPoints9.CenterPtY = 0.5!
        CFocalPoints9.FocusPtX = 0.0!
        CFocalPoints9.FocusPtY = 0.0!
        Me.Border.InnerFillColor.FocalPoints = CFocalPoints9
        Me.ClientSize = New System.Drawing.Size(274, 316)
        Me.Controls.Add(Me.lblCOUNT1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.txtFIND1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints10.CenterPtX = 0.5!
        CFocalPoints10.CenterPtY = 0.5!
        CFocalPoints10.FocusPtX = 0.0!
        CFocalPoints10.FocusPtY = 0.0!
        Me.FillColor.FocalPoints = CFocalPoints10
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSEARCHChk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SEARCH"
        Me.Controls.SetChildIndex(Me.txtFIND1, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.Controls.SetChildIndex(Me.lblCOUNT1, 0)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFIND1 As HisabSys.Controls.TxtBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnChkAll As HisabSys.Controls.CButton
    Friend WithEvents btnCancel As HisabSys.Controls.CButton
    Friend WithEvents btnOk As HisabSys.Controls.CButton
    Friend WithEvents btnInvert As HisabSys.Controls.CButton
    Friend WithEvents btnUnChkAll As HisabSys.Controls.CButton
    Friend WithEvents lblCOUNT1 As HisabSys.Controls.LabelSp
    Private WithEvents oBS As New System.Windows.Forms.BindingSource
End Class
End Namespace
