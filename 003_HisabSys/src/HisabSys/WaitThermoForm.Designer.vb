Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitThermoForm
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
        Dim cFocalPoints As cFocalPoints = New cFocalPoints()
        Me.CancelPWButton = New System.Windows.Forms.Button()
        Me.PWProgressBar = New System.Windows.Forms.ProgressBar()
        Me.PleaseWaitPictureBox = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTitle1 = New System.Windows.Forms.Label()
        Me.lblProgBar1 = New HisabSys.Controls.Label()
        CType(Me.PleaseWaitPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelPWButton
        '
        Me.CancelPWButton.Location = New System.Drawing.Point(504, 89)
        Me.CancelPWButton.Name = "CancelPWButton"
        Me.CancelPWButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelPWButton.TabIndex = 0
        Me.CancelPWButton.Text = "Cancel"
        Me.CancelPWButton.UseVisualStyleBackColor = True
        Me.CancelPWButton.Visible = False
        '
        'PWProgressBar
        '
        Me.PWProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PWProgressBar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PWProgressBar.Location = New System.Drawing.Point(0, 102)
        Me.PWProgressBar.Name = "PWProgressBar"
        Me.PWProgressBar.Size = New System.Drawing.Size(584, 19)
        Me.PWProgressBar.TabIndex = 2
        Me.PWProgressBar.Visible = False
        '
        'PleaseWaitPictureBox
        '
        Me.PleaseWaitPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PleaseWaitPictureBox.Image = My.Resources.Resources.loader
        Me.PleaseWaitPictureBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PleaseWaitPictureBox.Location = New System.Drawing.Point(5, 12)
        Me.PleaseWaitPictureBox.Name = "PleaseWaitPictureBox"
        Me.PleaseWaitPictureBox.Size = New System.Drawing.Size(80, 80)
        Me.PleaseWaitPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PleaseWaitPictureBox.TabIndex = 3
        Me.PleaseWaitPictureBox.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.Label1.Location = New System.Drawing.Point(91, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(486, 29)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblTitle1
        '
        Me.lblTitle1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle1.Location = New System.Drawing.Point(91, 21)
        Me.lblTitle1.Name = "lblTitle1"
        Me.lblTitle1.Size = New System.Drawing.Size(486, 16)
        Me.lblTitle1.TabIndex = 64
        Me.lblTitle1.Text = "lblTitle1"
        '
        'lblProgBar1
        '
        Me.lblProgBar1.Appearance = HisabSys.eLabelTyp.ProgressBar
        Me.lblProgBar1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.lblProgBar1.Border.Color = System.Drawing.Color.DimGray
        Me.lblProgBar1.Corners.All = CType(6, Short)
        Me.lblProgBar1.Corners.LowerLeft = CType(6, Short)
        Me.lblProgBar1.Corners.LowerRight = CType(6, Short)
        Me.lblProgBar1.Corners.UpperLeft = CType(6, Short)
        Me.lblProgBar1.Corners.UpperRight = CType(6, Short)
        Me.lblProgBar1.FillColor.FillColor = System.Drawing.Color.White
        Me.lblProgBar1.FillColor.FillColorA = System.Drawing.Color.LightYellow
        Me.lblProgBar1.FillColor.FillColorB = System.Drawing.Color.Gold
        Me.lblProgBar1.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        cFocalPoints.CenterPtX = 0.5!
        cFocalPoints.CenterPtY = 0.5!
        cFocalPoints.FocusPtX = 0!
        cFocalPoints.FocusPtY = 0!
        Me.lblProgBar1.FillColor.FocalPoints = cFocalPoints
        Me.lblProgBar1.ForeColor = System.Drawing.Color.Maroon
        Me.lblProgBar1.Location = New System.Drawing.Point(91, 76)
        Me.lblProgBar1.Name = "lblProgBar1"
        Me.lblProgBar1.ProgressBar.BarType = HisabSys.eFillType.GradientLinear
        Me.lblProgBar1.ProgressBar.RunMode = HisabSys.eProgressBarRunMode.AutoRunNormal
        Me.lblProgBar1.ProgressBar.Value = 40
        Me.lblProgBar1.Size = New System.Drawing.Size(447, 16)
        Me.lblProgBar1.StatusBarText.StatusBarText = Nothing
        Me.lblProgBar1.TabIndex = 63
        Me.lblProgBar1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WaitThermoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 121)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTitle1)
        Me.Controls.Add(Me.lblProgBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PleaseWaitPictureBox)
        Me.Controls.Add(Me.PWProgressBar)
        Me.Controls.Add(Me.CancelPWButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "WaitThermoForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ThemoForm"
        CType(Me.PleaseWaitPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CancelPWButton As System.Windows.Forms.Button
    Private WithEvents PWProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents PleaseWaitPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblProgBar1 As HisabSys.Controls.Label
    Friend WithEvents lblTitle1 As System.Windows.Forms.Label
End Class
End Namespace
