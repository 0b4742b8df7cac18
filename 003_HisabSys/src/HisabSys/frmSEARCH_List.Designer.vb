Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSEARCH_List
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSEARCH_List))
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.txtFIND1 = New HisabSys.Controls.TxtBox()
        Me.lblCOUNT1 = New HisabSys.Controls.LabelSp()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(0, 40)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(274, 276)
        Me.ListBox1.TabIndex = 3
        '
        'txtFIND1
        '
        Me.txtFIND1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtFIND1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtFIND1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.txtFIND1.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Ending
        '
        'lblCOUNT1
        '
        Me.lblCOUNT1.Location = New System.Drawing.Point(172, 25)
        Me.lblCOUNT1.Name = "lblCOUNT1"
        Me.lblCOUNT1.Size = New System.Drawing.Size(100, 14)
        Me.lblCOUNT1.TabIndex = 4
        Me.lblCOUNT1.Text = "lblCOUNT1"
        Me.lblCOUNT1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmSEARCH_List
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
        Me.ClientSize = New System.Drawing.Size(274, 316)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.lblCOUNT1)
        Me.Controls.Add(Me.txtFIND1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSEARCH_List"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SEARCH"
        Me.Controls.SetChildIndex(Me.txtFIND1, 0)
        Me.Controls.SetChildIndex(Me.lblCOUNT1, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFIND1 As HisabSys.Controls.TxtBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents lblCOUNT1 As HisabSys.Controls.LabelSp

End Class
End Namespace
