Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLOGIN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLOGIN))
        Me.btnCANCEL1 = New System.Windows.Forms.Button()
        Me.btnOK1 = New System.Windows.Forms.Button()
        Me.cboGRP1 = New System.Windows.Forms.ComboBox()
        Me.lblGRP1 = New System.Windows.Forms.Label()
        Me.txtPWD1 = New System.Windows.Forms.TextBox()
        Me.lblPWD1 = New System.Windows.Forms.Label()
        Me.txtUSR_NM1 = New System.Windows.Forms.TextBox()
        Me.lblUSR_NM1 = New System.Windows.Forms.Label()
        Me.LblAdv1 = New HisabSys.Controls.Label()
        Me.SuspendLayout()
        '
        'btnCANCEL1
        '
        Me.btnCANCEL1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCANCEL1.Location = New System.Drawing.Point(170, 177)
        Me.btnCANCEL1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCANCEL1.Name = "btnCANCEL1"
        Me.btnCANCEL1.Size = New System.Drawing.Size(87, 28)
        Me.btnCANCEL1.TabIndex = 18
        Me.btnCANCEL1.Text = "Cancel"
        Me.btnCANCEL1.UseVisualStyleBackColor = True
        '
        'btnOK1
        '
        Me.btnOK1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK1.Location = New System.Drawing.Point(66, 177)
        Me.btnOK1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK1.Name = "btnOK1"
        Me.btnOK1.Size = New System.Drawing.Size(87, 28)
        Me.btnOK1.TabIndex = 17
        Me.btnOK1.Text = "&OK"
        Me.btnOK1.UseVisualStyleBackColor = True
        '
        'cboGRP1
        '
        Me.cboGRP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGRP1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGRP1.FormattingEnabled = True
        Me.cboGRP1.Location = New System.Drawing.Point(149, 106)
        Me.cboGRP1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboGRP1.Name = "cboGRP1"
        Me.cboGRP1.Size = New System.Drawing.Size(116, 24)
        Me.cboGRP1.TabIndex = 16
        '
        'lblGRP1
        '
        Me.lblGRP1.AutoSize = True
        Me.lblGRP1.BackColor = System.Drawing.Color.Transparent
        Me.lblGRP1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGRP1.Location = New System.Drawing.Point(62, 106)
        Me.lblGRP1.Name = "lblGRP1"
        Me.lblGRP1.Size = New System.Drawing.Size(46, 16)
        Me.lblGRP1.TabIndex = 15
        Me.lblGRP1.Text = "&Group"
        '
        'txtPWD1
        '
        Me.txtPWD1.Location = New System.Drawing.Point(149, 68)
        Me.txtPWD1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPWD1.Name = "txtPWD1"
        Me.txtPWD1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD1.Size = New System.Drawing.Size(116, 23)
        Me.txtPWD1.TabIndex = 14
        Me.txtPWD1.UseSystemPasswordChar = True
        '
        'lblPWD1
        '
        Me.lblPWD1.AutoSize = True
        Me.lblPWD1.BackColor = System.Drawing.Color.Transparent
        Me.lblPWD1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPWD1.Location = New System.Drawing.Point(62, 72)
        Me.lblPWD1.Name = "lblPWD1"
        Me.lblPWD1.Size = New System.Drawing.Size(71, 16)
        Me.lblPWD1.TabIndex = 13
        Me.lblPWD1.Text = "&Password"
        '
        'txtUSR_NM1
        '
        Me.txtUSR_NM1.Location = New System.Drawing.Point(149, 40)
        Me.txtUSR_NM1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUSR_NM1.Name = "txtUSR_NM1"
        Me.txtUSR_NM1.Size = New System.Drawing.Size(116, 23)
        Me.txtUSR_NM1.TabIndex = 12
        '
        'lblUSR_NM1
        '
        Me.lblUSR_NM1.AutoSize = True
        Me.lblUSR_NM1.BackColor = System.Drawing.Color.Transparent
        Me.lblUSR_NM1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUSR_NM1.Location = New System.Drawing.Point(62, 43)
        Me.lblUSR_NM1.Name = "lblUSR_NM1"
        Me.lblUSR_NM1.Size = New System.Drawing.Size(76, 16)
        Me.lblUSR_NM1.TabIndex = 11
        Me.lblUSR_NM1.Text = "&User Name"
        '
        'LblAdv1
        '
        Me.LblAdv1.BackColor = System.Drawing.Color.ForestGreen
        Me.LblAdv1.Border.BorderStyle = eBorderStyle.Custom
        Me.LblAdv1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblAdv1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.LblAdv1.FillColor.FillColorA = System.Drawing.Color.SeaGreen
        Me.LblAdv1.FillColor.FillColorB = System.Drawing.Color.SeaGreen
        Me.LblAdv1.FillColor.FillColorC = System.Drawing.Color.DarkSeaGreen
        Me.LblAdv1.FillColor.FillType = eFillType.GradientLinear
        Me.LblAdv1.Location = New System.Drawing.Point(0, 167)
        Me.LblAdv1.Name = "LblAdv1"
        Me.LblAdv1.Size = New System.Drawing.Size(325, 66)
        Me.LblAdv1.StatusBarText.StatusBarText = Nothing
        Me.LblAdv1.TabIndex = 19
        '
        'frmLOGIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = 0
        Me.Border.InnerBorderCorners.LowerLeft = 0
        Me.Border.InnerBorderCorners.LowerRight = 0
        Me.Border.InnerBorderCorners.UpperLeft = 0
        Me.Border.InnerBorderCorners.UpperRight = 0
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(325, 233)
        Me.Controls.Add(Me.btnCANCEL1)
        Me.Controls.Add(Me.btnOK1)
        Me.Controls.Add(Me.cboGRP1)
        Me.Controls.Add(Me.lblGRP1)
        Me.Controls.Add(Me.txtPWD1)
        Me.Controls.Add(Me.lblPWD1)
        Me.Controls.Add(Me.txtUSR_NM1)
        Me.Controls.Add(Me.lblUSR_NM1)
        Me.Controls.Add(Me.LblAdv1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FillColor.FillColorA = System.Drawing.Color.PaleGoldenrod
        Me.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.FillColor.FillColorC = System.Drawing.Color.White
        Me.FillColor.FillType = eFillType.GradientLinear
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmLOGIN"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "NoWait"
        Me.Text = "Login"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.LblAdv1, 0)
        Me.Controls.SetChildIndex(Me.lblUSR_NM1, 0)
        Me.Controls.SetChildIndex(Me.txtUSR_NM1, 0)
        Me.Controls.SetChildIndex(Me.lblPWD1, 0)
        Me.Controls.SetChildIndex(Me.txtPWD1, 0)
        Me.Controls.SetChildIndex(Me.lblGRP1, 0)
        Me.Controls.SetChildIndex(Me.cboGRP1, 0)
        Me.Controls.SetChildIndex(Me.btnOK1, 0)
        Me.Controls.SetChildIndex(Me.btnCANCEL1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCANCEL1 As System.Windows.Forms.Button
    Friend WithEvents btnOK1 As System.Windows.Forms.Button
    Friend WithEvents cboGRP1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblGRP1 As System.Windows.Forms.Label
    Friend WithEvents txtPWD1 As System.Windows.Forms.TextBox
    Friend WithEvents lblPWD1 As System.Windows.Forms.Label
    Friend WithEvents txtUSR_NM1 As System.Windows.Forms.TextBox
    Friend WithEvents lblUSR_NM1 As System.Windows.Forms.Label
    Friend WithEvents LblAdv1 As HisabSys.Controls.Label
End Class
End Namespace
