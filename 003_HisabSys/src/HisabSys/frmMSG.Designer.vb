Namespace HisabSys

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmMSG
        Inherits oFormBase

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    If Not (components Is Nothing) Then
                        components.Dispose()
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMSG))
            Me.btnCANCEL = New System.Windows.Forms.Button()
            Me.lblTITLE1 = New HisabSys.Controls.Label()
            Me.btnOK = New System.Windows.Forms.Button()
            Me.PictureBox1 = New System.Windows.Forms.PictureBox()
            Me.Label1 = New System.Windows.Forms.Label()
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'btnCANCEL
            '
            Me.btnCANCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnCANCEL.BackColor = System.Drawing.Color.PaleGreen
            Me.btnCANCEL.DialogResult = System.Windows.Forms.DialogResult.No
            Me.btnCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.Green
            Me.btnCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.btnCANCEL.Location = New System.Drawing.Point(323, 216)
            Me.btnCANCEL.Name = "btnCANCEL"
            Me.btnCANCEL.Size = New System.Drawing.Size(75, 24)
            Me.btnCANCEL.TabIndex = 0
            Me.btnCANCEL.Text = "&No"
            Me.btnCANCEL.UseVisualStyleBackColor = False
            '
            'lblTITLE1
            '
            Me.lblTITLE1.AutoSize = True
            Me.lblTITLE1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
            Me.lblTITLE1.FillColor.FillColor = System.Drawing.Color.Yellow
            Me.lblTITLE1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTITLE1.Location = New System.Drawing.Point(27, 9)
            Me.lblTITLE1.Name = "lblTITLE1"
            Me.lblTITLE1.Size = New System.Drawing.Size(62, 14)
            Me.lblTITLE1.StatusBarText.StatusBarText = Nothing
            Me.lblTITLE1.TabIndex = 12
            Me.lblTITLE1.Text = "lblTITLE1"
            '
            'btnOK
            '
            Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnOK.BackColor = System.Drawing.Color.PaleGreen
            Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Yes
            Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.Green
            Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.btnOK.Location = New System.Drawing.Point(243, 216)
            Me.btnOK.Name = "btnOK"
            Me.btnOK.Size = New System.Drawing.Size(75, 24)
            Me.btnOK.TabIndex = 1
            Me.btnOK.Text = "&Yes"
            Me.btnOK.UseVisualStyleBackColor = False
            '
            'PictureBox1
            '
            Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
            Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
            Me.PictureBox1.Image = Global.My.Resources.Resources.Hisab_04
            Me.PictureBox1.Location = New System.Drawing.Point(17, 50)
            Me.PictureBox1.Name = "PictureBox1"
            Me.PictureBox1.Size = New System.Drawing.Size(42, 51)
            Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
            Me.PictureBox1.TabIndex = 11
            Me.PictureBox1.TabStop = False
            '
            'Label1
            '
            Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.ForeColor = System.Drawing.Color.Black
            Me.Label1.Location = New System.Drawing.Point(76, 51)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(320, 152)
            Me.Label1.TabIndex = 8
            Me.Label1.Text = "Are you sure to exit ?"
            '
            'frmMSG
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Border.Corners.All = 15
            Me.Border.Corners.LowerLeft = 15
            Me.Border.Corners.LowerRight = 15
            Me.Border.Corners.UpperLeft = 15
            Me.Border.Corners.UpperRight = 15
            Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
            Me.Border.FillColor.FillType = HisabSys.eFillType.GradientLinear
            Me.Border.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
            Me.Border.InnerBorderCorners.All = 0
            Me.Border.InnerBorderCorners.LowerLeft = 0
            Me.Border.InnerBorderCorners.LowerRight = 0
            Me.Border.InnerBorderCorners.UpperLeft = 0
            Me.Border.InnerBorderCorners.UpperRight = 0
            Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 18)
            Me.Border.InnerBorderModeOn = True
            Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 8)
            Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
            Me.Border.ModeOn = True
            Me.ClientSize = New System.Drawing.Size(422, 258)
            Me.Controls.Add(Me.btnCANCEL)
            Me.Controls.Add(Me.lblTITLE1)
            Me.Controls.Add(Me.btnOK)
            Me.Controls.Add(Me.PictureBox1)
            Me.Controls.Add(Me.Label1)
            Me.FillColor.FillColor = System.Drawing.Color.Empty
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
            Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
            Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
            Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
            Me.HisabForm.ShowWait = False
            Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
            Me.HisabForm.Transparent = True
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Name = "frmMSG"
            Me.Opacity = 1.0R
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "frmMSG3"
            Me.ThemeApply = HisabSys.eThemeApply.None
            Me.TransparencyKey = System.Drawing.Color.Silver
            Me.Controls.SetChildIndex(Me.Label1, 0)
            Me.Controls.SetChildIndex(Me.PictureBox1, 0)
            Me.Controls.SetChildIndex(Me.btnOK, 0)
            Me.Controls.SetChildIndex(Me.lblTITLE1, 0)
            Me.Controls.SetChildIndex(Me.btnCANCEL, 0)
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents btnCANCEL As System.Windows.Forms.Button
        Friend WithEvents lblTITLE1 As HisabSys.Controls.Label
        Friend WithEvents btnOK As System.Windows.Forms.Button
        Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
        Friend WithEvents Label1 As System.Windows.Forms.Label

    End Class
End Namespace
