Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCOMPANY_DEL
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCOMPANY_DEL))
        Me.btnCANCEL1 = New System.Windows.Forms.Button()
        Me.btnOK1 = New System.Windows.Forms.Button()
        Me.txtSELECTED1 = New System.Windows.Forms.TextBox()
        Me.lblSELECTED1 = New System.Windows.Forms.Label()
        Me.lstViewCO1 = New HisabSys.Controls.LstView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LblAdv1 = New HisabSys.Controls.Label()
        Me.SuspendLayout()
        '
        'btnCANCEL1
        '
        Me.btnCANCEL1.BackColor = System.Drawing.Color.Khaki
        Me.btnCANCEL1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCANCEL1.FlatAppearance.BorderColor = System.Drawing.Color.RosyBrown
        Me.btnCANCEL1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCANCEL1.Location = New System.Drawing.Point(393, 275)
        Me.btnCANCEL1.Name = "btnCANCEL1"
        Me.btnCANCEL1.Size = New System.Drawing.Size(75, 26)
        Me.btnCANCEL1.TabIndex = 7
        Me.btnCANCEL1.Text = "Cancel"
        Me.btnCANCEL1.UseVisualStyleBackColor = False
        '
        'btnOK1
        '
        Me.btnOK1.BackColor = System.Drawing.Color.Khaki
        Me.btnOK1.FlatAppearance.BorderColor = System.Drawing.Color.RosyBrown
        Me.btnOK1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK1.Location = New System.Drawing.Point(308, 275)
        Me.btnOK1.Name = "btnOK1"
        Me.btnOK1.Size = New System.Drawing.Size(75, 26)
        Me.btnOK1.TabIndex = 6
        Me.btnOK1.Text = "&OK"
        Me.btnOK1.UseVisualStyleBackColor = False
        Me.btnOK1.Visible = False
        '
        'txtSELECTED1
        '
        Me.txtSELECTED1.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.txtSELECTED1.Location = New System.Drawing.Point(145, 10)
        Me.txtSELECTED1.Name = "txtSELECTED1"
        Me.txtSELECTED1.Size = New System.Drawing.Size(323, 20)
        Me.txtSELECTED1.TabIndex = 16
        '
        'lblSELECTED1
        '
        Me.lblSELECTED1.AutoSize = True
        Me.lblSELECTED1.BackColor = System.Drawing.Color.Transparent
        Me.lblSELECTED1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSELECTED1.Location = New System.Drawing.Point(23, 13)
        Me.lblSELECTED1.Name = "lblSELECTED1"
        Me.lblSELECTED1.Size = New System.Drawing.Size(116, 13)
        Me.lblSELECTED1.TabIndex = 15
        Me.lblSELECTED1.Text = "Selected Company:"
        '
        'lstViewCO1
        '
        Me.lstViewCO1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lstViewCO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstViewCO1.FullRowSelect = True
        Me.lstViewCO1.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstViewCO1.HeaderBackFillColor.FillColorA = System.Drawing.Color.LightCoral
        Me.lstViewCO1.HeaderBackFillColor.FillColorB = System.Drawing.Color.Firebrick
        Me.lstViewCO1.HeaderBackFillColor.FillColorC = System.Drawing.Color.Maroon
        Me.lstViewCO1.HeaderBackFillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.lstViewCO1.HeaderFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstViewCO1.HeaderForeColor = System.Drawing.Color.White
        Me.lstViewCO1.HeaderHotColor = System.Drawing.Color.Maroon
        Me.lstViewCO1.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.lstViewCO1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstViewCO1.HideSelection = False
        Me.lstViewCO1.HighlightedForeColor = System.Drawing.Color.Red
        Me.lstViewCO1.Location = New System.Drawing.Point(44, 52)
        Me.lstViewCO1.MultiSelect = False
        Me.lstViewCO1.Name = "lstViewCO1"
        Me.lstViewCO1.OwnerDraw = True
        Me.lstViewCO1.Size = New System.Drawing.Size(410, 192)
        Me.lstViewCO1.TabIndex = 14
        Me.lstViewCO1.UseCompatibleStateImageBehavior = False
        Me.lstViewCO1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "COMPANIES"
        Me.ColumnHeader4.Width = 199
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "CODE"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 42
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "PERIOD"
        Me.ColumnHeader6.Width = 100
        '
        'LblAdv1
        '
        Me.LblAdv1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblAdv1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.LblAdv1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblAdv1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.LblAdv1.FillColor.FillColorA = System.Drawing.Color.Maroon
        Me.LblAdv1.FillColor.FillColorB = System.Drawing.Color.Firebrick
        Me.LblAdv1.FillColor.FillColorC = System.Drawing.Color.IndianRed
        Me.LblAdv1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.LblAdv1.Location = New System.Drawing.Point(0, 257)
        Me.LblAdv1.Name = "LblAdv1"
        Me.LblAdv1.Size = New System.Drawing.Size(492, 61)
        Me.LblAdv1.StatusBarText.StatusBarText = Nothing
        Me.LblAdv1.TabIndex = 21
        '
        'frmCOMPANY_DEL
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
        Me.ClientSize = New System.Drawing.Size(492, 318)
        Me.Controls.Add(Me.btnCANCEL1)
        Me.Controls.Add(Me.btnOK1)
        Me.Controls.Add(Me.LblAdv1)
        Me.Controls.Add(Me.lstViewCO1)
        Me.Controls.Add(Me.txtSELECTED1)
        Me.Controls.Add(Me.lblSELECTED1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FillColor.FillColorA = System.Drawing.Color.PaleGoldenrod
        Me.FillColor.FillColorB = System.Drawing.Color.BurlyWood
        Me.FillColor.FillColorC = System.Drawing.Color.White
        Me.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.HisabForm.CloseButtonDisabled = True
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCOMPANY_DEL"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "COMPANY REMOVE"
        Me.Theme = HisabSys.eTheme.KokoFun
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.lblSELECTED1, 0)
        Me.Controls.SetChildIndex(Me.txtSELECTED1, 0)
        Me.Controls.SetChildIndex(Me.lstViewCO1, 0)
        Me.Controls.SetChildIndex(Me.LblAdv1, 0)
        Me.Controls.SetChildIndex(Me.btnOK1, 0)
        Me.Controls.SetChildIndex(Me.btnCANCEL1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCANCEL1 As System.Windows.Forms.Button
    Friend WithEvents btnOK1 As System.Windows.Forms.Button
    Friend WithEvents txtSELECTED1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSELECTED1 As System.Windows.Forms.Label
    Friend WithEvents lstViewCO1 As HisabSys.Controls.LstView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LblAdv1 As HisabSys.Controls.Label
End Class
End Namespace
