Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActionReport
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
        Dim CenterPts1 As cFocalPoints = New cFocalPoints
        Dim CenterPts2 As cFocalPoints = New cFocalPoints
        Dim CenterPts3 As cFocalPoints = New cFocalPoints
        Dim CenterPts4 As cFocalPoints = New cFocalPoints
        Dim CenterPts5 As cFocalPoints = New cFocalPoints
        Dim CenterPts6 As cFocalPoints = New cFocalPoints
        Dim CenterPts7 As cFocalPoints = New cFocalPoints
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActionReport))
        Me.Label2 = New HisabSys.Controls.Label
        Me.TxtBox1 = New HisabSys.Controls.TxtBox
        Me.btnSave = New HisabSys.Controls.xButton
        Me.btnOpen = New HisabSys.Controls.xButton
        Me.LabelSp1 = New HisabSys.Controls.LabelSp
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        CenterPts1.CenterPtX = 0.5!
        CenterPts1.CenterPtY = 0.5!
        CenterPts1.FocusPtX = 0.0!
        CenterPts1.FocusPtY = 0.0!
        Me.Label2.FillColor.FocalPoints = CenterPts1
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.RenderText = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.Label2.Size = New System.Drawing.Size(254, 18)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Action Report [Modify Structure]"
        '
        'TxtBox1
        '
        Me.TxtBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtBox1.BackColor = System.Drawing.Color.White
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = eFillType.GradientLinear
        CenterPts2.CenterPtX = 0.5!
        CenterPts2.CenterPtY = 0.5!
        CenterPts2.FocusPtX = 0.0!
        CenterPts2.FocusPtY = 0.0!
        Me.TxtBox1.Calculator.FillColor.FocalPoints = CenterPts2
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox1.Location = New System.Drawing.Point(39, 75)
        Me.TxtBox1.Multiline = True
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.ReadOnly = True
        Me.TxtBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtBox1.Size = New System.Drawing.Size(588, 432)
        Me.TxtBox1.StatusBarText.StatusBarText = Nothing
        Me.TxtBox1.TabIndex = 47
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.Transparent
        Me.btnSave.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnSave.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnSave.Corners.All = CType(2, Short)
        Me.btnSave.Corners.LowerLeft = CType(2, Short)
        Me.btnSave.Corners.LowerRight = CType(2, Short)
        Me.btnSave.Corners.UpperLeft = CType(2, Short)
        Me.btnSave.Corners.UpperRight = CType(2, Short)
        Me.btnSave.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSave.FillColor.FillType = eFillType.Solid
        CenterPts3.CenterPtX = 0.5!
        CenterPts3.CenterPtY = 0.5!
        CenterPts3.FocusPtX = 0.0!
        CenterPts3.FocusPtY = 0.0!
        Me.btnSave.FillColor.FocalPoints = CenterPts3
        Me.btnSave.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(39, 45)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(139, 26)
        Me.btnSave.TabIndex = 98
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOpen
        '
        Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen.BackColor = System.Drawing.Color.Transparent
        Me.btnOpen.BackColorOfGp = System.Drawing.Color.Lime
        Me.btnOpen.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnOpen.Corners.All = CType(2, Short)
        Me.btnOpen.Corners.LowerLeft = CType(2, Short)
        Me.btnOpen.Corners.LowerRight = CType(2, Short)
        Me.btnOpen.Corners.UpperLeft = CType(2, Short)
        Me.btnOpen.Corners.UpperRight = CType(2, Short)
        Me.btnOpen.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnOpen.FillColor.FillType = eFillType.Solid
        CenterPts4.CenterPtX = 0.5!
        CenterPts4.CenterPtY = 0.5!
        CenterPts4.FocusPtX = 0.0!
        CenterPts4.FocusPtY = 0.0!
        Me.btnOpen.FillColor.FocalPoints = CenterPts4
        Me.btnOpen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnOpen.ForeColor = System.Drawing.Color.White
        Me.btnOpen.Location = New System.Drawing.Point(492, 45)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(139, 26)
        Me.btnOpen.TabIndex = 99
        Me.btnOpen.Text = "Open ..."
        Me.btnOpen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(182, 55)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(56, 14)
        Me.LabelSp1.TabIndex = 100
        Me.LabelSp1.Text = "LabelSp1"
        '
        'frmActionReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        CenterPts5.CenterPtX = 0.5!
        CenterPts5.CenterPtY = 0.5!
        CenterPts5.FocusPtX = 0.0!
        CenterPts5.FocusPtY = 0.0!
        Me.Border.FillColor.FocalPoints = CenterPts5
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        CenterPts6.CenterPtX = 0.5!
        CenterPts6.CenterPtY = 0.5!
        CenterPts6.FocusPtX = 0.0!
        CenterPts6.FocusPtY = 0.0!
        Me.Border.InnerFillColor.FocalPoints = CenterPts6
        Me.ClientSize = New System.Drawing.Size(666, 540)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.Label2)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        CenterPts7.CenterPtX = 0.5!
        CenterPts7.CenterPtY = 0.5!
        CenterPts7.FocusPtX = 0.0!
        CenterPts7.FocusPtY = 0.0!
        Me.FillColor.FocalPoints = CenterPts7
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.MaximizeBox = True
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = True
        Me.Name = "frmActionReport"
        Me.Opacity = 1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmActionReport"
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxtBox1, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.btnOpen, 0)
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents btnSave As HisabSys.Controls.xButton
    Friend WithEvents btnOpen As HisabSys.Controls.xButton
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
End Class
End Namespace
