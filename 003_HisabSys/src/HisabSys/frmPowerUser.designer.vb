Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPowerUser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPowerUser))
        Me.Label1 = New HisabSys.Controls.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.ChkBox1 = New HisabSys.Controls.ChkBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gold
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 18)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Power User"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(63, 238)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(127, 16)
        Me.LinkLabel1.TabIndex = 6
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Open maintenance..."
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(63, 265)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(152, 16)
        Me.LinkLabel2.TabIndex = 7
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Update Catalog Database"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel3.Location = New System.Drawing.Point(63, 315)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(150, 16)
        Me.LinkLabel3.TabIndex = 8
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Create Catalog Database"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(63, 97)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 538)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(327, 17)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Product Name, v"
        '
        'Label3
        '
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 295)
        Me.Label3.Name = "Label3"
        Me.Label3.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label3.RotateAngle = -90
        Me.Label3.Size = New System.Drawing.Size(14, 257)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Copyright"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel4.LinkColor = System.Drawing.Color.Green
        Me.LinkLabel4.Location = New System.Drawing.Point(63, 162)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(124, 16)
        Me.LinkLabel4.TabIndex = 41
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Application Server..."
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel5.LinkColor = System.Drawing.Color.DimGray
        Me.LinkLabel5.Location = New System.Drawing.Point(63, 184)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(80, 16)
        Me.LinkLabel5.TabIndex = 42
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "System Info."
        '
        'TxtBox1
        '
        Me.TxtBox1.BackColor = System.Drawing.Color.White
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Location = New System.Drawing.Point(63, 363)
        Me.TxtBox1.Multiline = True
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.ReadOnly = True
        Me.TxtBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtBox1.Size = New System.Drawing.Size(268, 156)
        Me.TxtBox1.StatusBarText.StatusBarText = Nothing
        Me.TxtBox1.TabIndex = 43
        Me.TxtBox1.Visible = False
        '
        'LinkLabel6
        '
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel6.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel6.Location = New System.Drawing.Point(63, 291)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(130, 16)
        Me.LinkLabel6.TabIndex = 44
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "Modify Structure..."
        '
        'LinkLabel7
        '
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel7.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel7.Location = New System.Drawing.Point(223, 291)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(100, 16)
        Me.LinkLabel7.TabIndex = 45
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "Property View..."
        '
        'ChkBox1
        '
        Me.ChkBox1.AutoSize = True
        Me.ChkBox1.BackColor = System.Drawing.Color.Transparent
        Me.ChkBox1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ChkBox1.Location = New System.Drawing.Point(202, 239)
        Me.ChkBox1.Name = "ChkBox1"
        Me.ChkBox1.Size = New System.Drawing.Size(72, 17)
        Me.ChkBox1.TabIndex = 46
        Me.ChkBox1.Text = "and close"
        Me.ChkBox1.TextForNormal = "and close"
        Me.ChkBox1.UseVisualStyleBackColor = False
        '
        'frmPowerUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = 0
        Me.Border.InnerBorderCorners.LowerLeft = 0
        Me.Border.InnerBorderCorners.LowerRight = 0
        Me.Border.InnerBorderCorners.UpperLeft = 0
        Me.Border.InnerBorderCorners.UpperRight = 0
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.ModeOn = True
        Me.ClientSize = New System.Drawing.Size(360, 560)
        Me.Controls.Add(Me.ChkBox1)
        Me.Controls.Add(Me.LinkLabel7)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.LinkLabel5)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.BoxRightOffset = New System.Drawing.Point(6, 0)
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPowerUser"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPowerUser"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel1, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel2, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel3, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel4, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel5, 0)
        Me.Controls.SetChildIndex(Me.TxtBox1, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel6, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel7, 0)
        Me.Controls.SetChildIndex(Me.ChkBox1, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents ChkBox1 As HisabSys.Controls.ChkBox
End Class
End Namespace
