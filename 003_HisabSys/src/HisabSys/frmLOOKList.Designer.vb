Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLOOKList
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLOOKList))
        Me.lblCOUNT1 = New HisabSys.Controls.LabelSp()
        Me.LstView1 = New HisabSys.Controls.LstView()
        Me.lblTitle2 = New HisabSys.Controls.LabelSp()
        Me.SuspendLayout()
        '
        'lblCOUNT1
        '
        Me.lblCOUNT1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCOUNT1.Location = New System.Drawing.Point(172, 2)
        Me.lblCOUNT1.Name = "lblCOUNT1"
        Me.lblCOUNT1.Size = New System.Drawing.Size(100, 14)
        Me.lblCOUNT1.TabIndex = 4
        Me.lblCOUNT1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LstView1
        '
        Me.LstView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LstView1.CounterLabel = Me.lblCOUNT1
        Me.LstView1.FullRowSelect = True
        Me.LstView1.HeaderBackFillColor.FillColor = System.Drawing.Color.Empty
        Me.LstView1.HeaderBackFillColor.FillColorA = System.Drawing.Color.Orange
        Me.LstView1.HeaderBackFillColor.FillColorB = System.Drawing.Color.Yellow
        Me.LstView1.HeaderBackFillColor.FillColorC = System.Drawing.Color.DarkRed
        Me.LstView1.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView1.HideSelection = False
        Me.LstView1.Location = New System.Drawing.Point(0, 19)
        Me.LstView1.MultiSelect = False
        Me.LstView1.Name = "LstView1"
        Me.LstView1.OwnerDraw = True
        Me.LstView1.ShowItemToolTips = True
        Me.LstView1.Size = New System.Drawing.Size(274, 302)
        Me.LstView1.TabIndex = 0
        Me.LstView1.UseCompatibleStateImageBehavior = False
        Me.LstView1.View = System.Windows.Forms.View.Details
        '
        'lblTitle2
        '
        Me.lblTitle2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle2.ForeColor = System.Drawing.Color.Purple
        Me.lblTitle2.Location = New System.Drawing.Point(1, 2)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(150, 14)
        Me.lblTitle2.TabIndex = 5
        '
        'frmLOOKList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = 0
        Me.Border.InnerBorderCorners.LowerLeft = 0
        Me.Border.InnerBorderCorners.LowerRight = 0
        Me.Border.InnerBorderCorners.UpperLeft = 0
        Me.Border.InnerBorderCorners.UpperRight = 0
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(274, 321)
        Me.Controls.Add(Me.lblTitle2)
        Me.Controls.Add(Me.LstView1)
        Me.Controls.Add(Me.lblCOUNT1)
        Me.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLOOKList"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LOOKList"
        Me.ThemeApply = HisabSys.eThemeApply.None
        Me.Controls.SetChildIndex(Me.lblCOUNT1, 0)
        Me.Controls.SetChildIndex(Me.LstView1, 0)
        Me.Controls.SetChildIndex(Me.lblTitle2, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCOUNT1 As HisabSys.Controls.LabelSp
    Friend WithEvents LstView1 As HisabSys.Controls.LstView
    Friend WithEvents lblTitle2 As HisabSys.Controls.LabelSp
End Class
End Namespace
