Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDecodingText
    Inherits oFormBase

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
        Dim FocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints3 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints4 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints5 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints6 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints7 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints8 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDecodingText))
        Me.Label1 = New HisabSys.Controls.Label()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.TxtBox2 = New HisabSys.Controls.TxtBox()
        Me.btnDecode = New HisabSys.Controls.xButton()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Corners.All = CType(0, Short)
        Me.Label1.Corners.LowerLeft = CType(0, Short)
        Me.Label1.Corners.LowerRight = CType(0, Short)
        Me.Label1.Corners.UpperLeft = CType(0, Short)
        Me.Label1.Corners.UpperRight = CType(0, Short)
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints1.CenterPtX = CType(0.5!, Single)
        FocalPoints1.CenterPtY = CType(0.5!, Single)
        FocalPoints1.FocusPtX = CType(0.0!, Single)
        FocalPoints1.FocusPtY = CType(0.0!, Single)
        Me.Label1.FillColor.FocalPoints = FocalPoints1
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(36, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(158, 18)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Paste coded text here:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Corners.All = CType(0, Short)
        Me.Label2.Corners.LowerLeft = CType(0, Short)
        Me.Label2.Corners.LowerRight = CType(0, Short)
        Me.Label2.Corners.UpperLeft = CType(0, Short)
        Me.Label2.Corners.UpperRight = CType(0, Short)
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints2.CenterPtX = CType(0.5!, Single)
        FocalPoints2.CenterPtY = CType(0.5!, Single)
        FocalPoints2.FocusPtX = CType(0.0!, Single)
        FocalPoints2.FocusPtY = CType(0.0!, Single)
        Me.Label2.FillColor.FocalPoints = FocalPoints2
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(219, 18)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Decoding Text [Power User]"
        '
        'TxtBox2
        '
        Me.TxtBox2.BackColor = System.Drawing.Color.White
        Me.TxtBox2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox2.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        FocalPoints3.CenterPtX = CType(0.5!, Single)
        FocalPoints3.CenterPtY = CType(0.5!, Single)
        FocalPoints3.FocusPtX = CType(0.0!, Single)
        FocalPoints3.FocusPtY = CType(0.0!, Single)
        Me.TxtBox2.Calculator.FillColor.FocalPoints = FocalPoints3
        Me.TxtBox2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox2.Location = New System.Drawing.Point(363, 75)
        Me.TxtBox2.Multiline = True
        Me.TxtBox2.Name = "TxtBox2"
        Me.TxtBox2.ReadOnly = True
        Me.TxtBox2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtBox2.Size = New System.Drawing.Size(268, 323)
        Me.TxtBox2.StatusBarText.StatusBarText = Nothing
        Me.TxtBox2.TabIndex = 47
        '
        'btnDecode
        '
        Me.btnDecode.BackColor = System.Drawing.Color.Transparent
        Me.btnDecode.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnDecode.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnDecode.Corners.All = CType(2, Short)
        Me.btnDecode.Corners.LowerLeft = CType(2, Short)
        Me.btnDecode.Corners.LowerRight = CType(2, Short)
        Me.btnDecode.Corners.UpperLeft = CType(2, Short)
        Me.btnDecode.Corners.UpperRight = CType(2, Short)
        Me.btnDecode.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDecode.FillColor.FillType = HisabSys.eFillType.Solid
        FocalPoints4.CenterPtX = CType(0.5!, Single)
        FocalPoints4.CenterPtY = CType(0.5!, Single)
        FocalPoints4.FocusPtX = CType(0.0!, Single)
        FocalPoints4.FocusPtY = CType(0.0!, Single)
        Me.btnDecode.FillColor.FocalPoints = FocalPoints4
        Me.btnDecode.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDecode.ForeColor = System.Drawing.Color.White
        Me.btnDecode.Location = New System.Drawing.Point(362, 45)
        Me.btnDecode.Name = "btnDecode"
        Me.btnDecode.Size = New System.Drawing.Size(139, 26)
        Me.btnDecode.TabIndex = 98
        Me.btnDecode.Text = "Decode text"
        Me.btnDecode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtBox1
        '
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        FocalPoints5.CenterPtX = CType(0.5!, Single)
        FocalPoints5.CenterPtY = CType(0.5!, Single)
        FocalPoints5.FocusPtX = CType(0.0!, Single)
        FocalPoints5.FocusPtY = CType(0.0!, Single)
        Me.TxtBox1.Calculator.FillColor.FocalPoints = FocalPoints5
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Location = New System.Drawing.Point(35, 75)
        Me.TxtBox1.Multiline = True
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox1.Size = New System.Drawing.Size(268, 323)
        Me.TxtBox1.StatusBarText.StatusBarText = Nothing
        Me.TxtBox1.TabIndex = 99
        '
        'frmDecodingText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.Border.Corners.All = CType(0, Short)
        Me.Border.Corners.LowerLeft = CType(0, Short)
        Me.Border.Corners.LowerRight = CType(0, Short)
        Me.Border.Corners.UpperLeft = CType(0, Short)
        Me.Border.Corners.UpperRight = CType(0, Short)
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints6.CenterPtX = CType(0.5!, Single)
        FocalPoints6.CenterPtY = CType(0.5!, Single)
        FocalPoints6.FocusPtX = CType(0.0!, Single)
        FocalPoints6.FocusPtY = CType(0.0!, Single)
        Me.Border.FillColor.FocalPoints = FocalPoints6
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints7.CenterPtX = CType(0.5!, Single)
        FocalPoints7.CenterPtY = CType(0.5!, Single)
        FocalPoints7.FocusPtX = CType(0.0!, Single)
        FocalPoints7.FocusPtY = CType(0.0!, Single)
        Me.Border.InnerFillColor.FocalPoints = FocalPoints7
        Me.ClientSize = New System.Drawing.Size(678, 431)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.btnDecode)
        Me.Controls.Add(Me.TxtBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints8.CenterPtX = CType(0.5!, Single)
        FocalPoints8.CenterPtY = CType(0.5!, Single)
        FocalPoints8.FocusPtX = CType(0.0!, Single)
        FocalPoints8.FocusPtY = CType(0.0!, Single)
        Me.FillColor.FocalPoints = FocalPoints8
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDecodingText"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDecodingText"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxtBox2, 0)
        Me.Controls.SetChildIndex(Me.btnDecode, 0)
        Me.Controls.SetChildIndex(Me.TxtBox1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Controls.Label
    Friend WithEvents Label2 As Controls.Label
    Friend WithEvents TxtBox2 As Controls.TxtBox
    Friend WithEvents btnDecode As Controls.xButton
    Friend WithEvents TxtBox1 As Controls.TxtBox
End Class
End Namespace
