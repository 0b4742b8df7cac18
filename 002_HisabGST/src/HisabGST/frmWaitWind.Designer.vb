Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWaitWind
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
    Dim CFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
    Dim CFocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
    Dim CFocalPoints3 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
    Dim CFocalPoints4 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWaitWind))
    Me.Label1 = New HisabSys.Controls.LabelSp()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.Blinking.BlinkingOn = True
    CFocalPoints1.CenterPtX = 0.5!
    CFocalPoints1.CenterPtY = 0.5!
    CFocalPoints1.FocusPtX = 0!
    CFocalPoints1.FocusPtY = 0!
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Red
    Me.Label1.Location = New System.Drawing.Point(12, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(115, 23)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "Wait ...."
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'PictureBox1
    '
    Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
    Me.PictureBox1.Image = Global.My.Resources.Resources.ajax_loader
    Me.PictureBox1.Location = New System.Drawing.Point(42, 26)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(49, 45)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.PictureBox1.TabIndex = 5
    Me.PictureBox1.TabStop = False
    '
    'frmWaitWind
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Border.Corners.All = CType(0S, Short)
    Me.Border.Corners.LowerLeft = CType(0S, Short)
    Me.Border.Corners.LowerRight = CType(0S, Short)
    Me.Border.Corners.UpperLeft = CType(0S, Short)
    Me.Border.Corners.UpperRight = CType(0S, Short)
    Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
    CFocalPoints2.CenterPtX = 0.5!
    CFocalPoints2.CenterPtY = 0.5!
    CFocalPoints2.FocusPtX = 0!
    CFocalPoints2.FocusPtY = 0!
    Me.Border.FillColor.FocalPoints = CFocalPoints2
    Me.Border.InnerBorderCorners.All = CType(0S, Short)
    Me.Border.InnerBorderCorners.LowerLeft = CType(0S, Short)
    Me.Border.InnerBorderCorners.LowerRight = CType(0S, Short)
    Me.Border.InnerBorderCorners.UpperLeft = CType(0S, Short)
    Me.Border.InnerBorderCorners.UpperRight = CType(0S, Short)
    Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
    Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
    CFocalPoints3.CenterPtX = 0.5!
    CFocalPoints3.CenterPtY = 0.5!
    CFocalPoints3.FocusPtX = 0!
    CFocalPoints3.FocusPtY = 0!
    Me.Border.InnerFillColor.FocalPoints = CFocalPoints3
    Me.ClientSize = New System.Drawing.Size(139, 83)
    Me.ControlBox = False
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.Label1)
    Me.FillColor.FillColor = System.Drawing.Color.Empty
    CFocalPoints4.CenterPtX = 0.5!
    CFocalPoints4.CenterPtY = 0.5!
    CFocalPoints4.FocusPtX = 0!
    CFocalPoints4.FocusPtY = 0!
    Me.FillColor.FocalPoints = CFocalPoints4
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.HisabForm.CloseBox = False
    Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
    Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
    Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
    Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
    Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmWaitWind"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "frmWaitWind"
    Me.Controls.SetChildIndex(Me.Label1, 0)
    Me.Controls.SetChildIndex(Me.PictureBox1, 0)
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label1 As HisabSys.Controls.LabelSp
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
End Namespace
