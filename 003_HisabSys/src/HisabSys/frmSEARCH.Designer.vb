Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSEARCH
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
        Dim FocalPoints1 As cFocalPoints = New cFocalPoints()
        Dim FocalPoints2 As cFocalPoints = New cFocalPoints()
        Dim FocalPoints3 As cFocalPoints = New cFocalPoints()
        Dim FocalPoints4 As cFocalPoints = New cFocalPoints()
        Dim FocalPoints5 As cFocalPoints = New cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSEARCH))
        ListBox1 = New System.Windows.Forms.ListBox
        txtFIND1 = New HisabSys.Controls.TxtBox
        lblCOUNT1 = New HisabSys.Controls.Label
        SuspendLayout()
        '
        'ListBox1
        '
        ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ListBox1.FormattingEnabled = True
        ListBox1.ItemHeight = 16
        ListBox1.Location = New System.Drawing.Point(0, 40)
        ListBox1.Name = "ListBox1"
        ListBox1.Size = New System.Drawing.Size(274, 276)
        ListBox1.TabIndex = 3
        '
        'txtFIND1
        '
        txtFIND1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        txtFIND1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        txtFIND1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        FocalPoints1.CenterPtX = 0.5!
        FocalPoints1.CenterPtY = 0.5!
        FocalPoints1.FocusPtX = 0!
        FocalPoints1.FocusPtY = 0!
        txtFIND1.Calculator.FillColor.FocalPoints = FocalPoints1
        txtFIND1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
        txtFIND1.Dock = System.Windows.Forms.DockStyle.Top
        txtFIND1.EntryRange.DateMax = New Date(CType(0, Long))
        txtFIND1.EntryRange.DateMin = New Date(CType(0, Long))
        txtFIND1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtFIND1.Location = New System.Drawing.Point(0, 0)
        txtFIND1.Name = "txtFIND1"
        txtFIND1.NextKeySupport = False
        txtFIND1.Size = New System.Drawing.Size(274, 22)
        txtFIND1.StatusBarText.StatusBarText = Nothing
        txtFIND1.TabIndex = 2
        txtFIND1.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Ending
        '
        'lblCOUNT1
        '
        lblCOUNT1.Corners.All = 0
        lblCOUNT1.Corners.LowerLeft = 0
        lblCOUNT1.Corners.LowerRight = 0
        lblCOUNT1.Corners.UpperLeft = 0
        lblCOUNT1.Corners.UpperRight = 0
        lblCOUNT1.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints2.CenterPtX = 0.5!
        FocalPoints2.CenterPtY = 0.5!
        FocalPoints2.FocusPtX = 0!
        FocalPoints2.FocusPtY = 0!
        lblCOUNT1.FillColor.FocalPoints = FocalPoints2
        lblCOUNT1.Location = New System.Drawing.Point(172, 25)
        lblCOUNT1.Name = "lblCOUNT1"
        lblCOUNT1.Size = New System.Drawing.Size(100, 14)
        lblCOUNT1.StatusBarText.StatusBarText = Nothing
        lblCOUNT1.TabIndex = 4
        lblCOUNT1.Text = "lblCOUNT1"
        lblCOUNT1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmSEARCH
        '
        AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.Corners.All = 0
        Me.Border.Corners.LowerLeft = 0
        Me.Border.Corners.LowerRight = 0
        Me.Border.Corners.UpperLeft = 0
        Me.Border.Corners.UpperRight = 0
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints3.CenterPtX = 0.5!
        FocalPoints3.CenterPtY = 0.5!
        FocalPoints3.FocusPtX = 0!
        FocalPoints3.FocusPtY = 0!
        Me.Border.FillColor.FocalPoints = FocalPoints3
        Me.Border.InnerBorderCorners.All = 0
        Me.Border.InnerBorderCorners.LowerLeft = 0
        Me.Border.InnerBorderCorners.LowerRight = 0
        Me.Border.InnerBorderCorners.UpperLeft = 0
        Me.Border.InnerBorderCorners.UpperRight = 0
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints4.CenterPtX = 0.5!
        FocalPoints4.CenterPtY = 0.5!
        FocalPoints4.FocusPtX = 0!
        FocalPoints4.FocusPtY = 0!
        Me.Border.InnerFillColor.FocalPoints = FocalPoints4
        ClientSize = New System.Drawing.Size(274, 316)
        Controls.Add(lblCOUNT1)
        Controls.Add(txtFIND1)
        Controls.Add(ListBox1)
        FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints5.CenterPtX = 0.5!
        FocalPoints5.CenterPtY = 0.5!
        FocalPoints5.FocusPtX = 0!
        FocalPoints5.FocusPtY = 0!
        FillColor.FocalPoints = FocalPoints5
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Name = "frmSEARCH"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "SEARCH"
        Controls.SetChildIndex(ListBox1, 0)
        Controls.SetChildIndex(txtFIND1, 0)
        Controls.SetChildIndex(lblCOUNT1, 0)
        ResumeLayout(False)
        PerformLayout()

    End Sub
    Friend WithEvents txtFIND1 As HisabSys.Controls.TxtBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents lblCOUNT1 As HisabSys.Controls.Label
End Class
End Namespace
