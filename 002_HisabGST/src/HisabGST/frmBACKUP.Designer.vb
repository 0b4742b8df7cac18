Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBACKUP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBACKUP))
        Me.lstViewCO1 = New HisabSys.Controls.LstView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtSELECTED1 = New System.Windows.Forms.TextBox()
        Me.lblSELECTED1 = New System.Windows.Forms.Label()
        Me.btnBackup = New HisabSys.Controls.xButton()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.btnRestore = New HisabSys.Controls.xButton()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.txtTimOut1 = New HisabSys.Controls.TxtBoxNum()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.txtSavePath = New HisabSys.Controls.TxtBox()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.SuspendLayout()
        '
        'lstViewCO1
        '
        Me.lstViewCO1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstViewCO1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstViewCO1.CounterLabel = Me.Label2
        Me.lstViewCO1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstViewCO1.FullRowSelect = True
        Me.lstViewCO1.GridLines = True
        Me.lstViewCO1.HeaderBackFillColor.FillColor = System.Drawing.Color.Empty
        Me.lstViewCO1.HeaderBackFillColor.FillColorA = System.Drawing.Color.DarkSeaGreen
        Me.lstViewCO1.HeaderBackFillColor.FillColorB = System.Drawing.Color.LightGreen
        Me.lstViewCO1.HeaderBackFillColor.FillColorC = System.Drawing.Color.DarkSlateGray
        Me.lstViewCO1.HeaderBackFillColor.FillType = HisabSys.eFillType.Solid
        Me.lstViewCO1.HeaderFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstViewCO1.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.lstViewCO1.HideSelection = False
        Me.lstViewCO1.HighlightedForeColor = System.Drawing.Color.DarkGreen
        Me.lstViewCO1.HighlighterColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstViewCO1.Location = New System.Drawing.Point(52, 134)
        Me.lstViewCO1.MultiSelect = False
        Me.lstViewCO1.Name = "lstViewCO1"
        Me.lstViewCO1.OwnerDraw = True
        Me.lstViewCO1.Size = New System.Drawing.Size(595, 278)
        Me.lstViewCO1.TabIndex = 4
        Me.lstViewCO1.UseCompatibleStateImageBehavior = False
        Me.lstViewCO1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "BACK UP"
        Me.ColumnHeader1.Width = 504
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "SIZE"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 87
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.PaleGoldenrod
        Me.Label2.Location = New System.Drawing.Point(529, 415)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 21)
        Me.Label2.TabIndex = 17
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSELECTED1
        '
        Me.txtSELECTED1.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.txtSELECTED1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSELECTED1.Location = New System.Drawing.Point(119, 108)
        Me.txtSELECTED1.Name = "txtSELECTED1"
        Me.txtSELECTED1.Size = New System.Drawing.Size(523, 22)
        Me.txtSELECTED1.TabIndex = 14
        '
        'lblSELECTED1
        '
        Me.lblSELECTED1.AutoSize = True
        Me.lblSELECTED1.BackColor = System.Drawing.Color.Transparent
        Me.lblSELECTED1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSELECTED1.Location = New System.Drawing.Point(49, 111)
        Me.lblSELECTED1.Name = "lblSELECTED1"
        Me.lblSELECTED1.Size = New System.Drawing.Size(61, 13)
        Me.lblSELECTED1.TabIndex = 13
        Me.lblSELECTED1.Text = "Selected:"
        '
        'btnBackup
        '
        Me.btnBackup.BackColorOfGp = System.Drawing.Color.Lime
        Me.btnBackup.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnBackup.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnBackup.Corners.All = CType(2, Short)
        Me.btnBackup.Corners.LowerLeft = CType(2, Short)
        Me.btnBackup.Corners.LowerRight = CType(2, Short)
        Me.btnBackup.Corners.UpperLeft = CType(2, Short)
        Me.btnBackup.Corners.UpperRight = CType(2, Short)
        Me.btnBackup.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnBackup.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnBackup.ForeColor = System.Drawing.Color.Yellow
        Me.btnBackup.GlassGlowColor = System.Drawing.Color.PaleGoldenrod
        Me.btnBackup.Location = New System.Drawing.Point(52, 12)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(90, 76)
        Me.btnBackup.TabIndex = 15
        Me.btnBackup.Text = "Backup"
        '
        'Label1
        '
        Me.Label1.Appearance = HisabSys.eLabelTyp.Label
        Me.Label1.Location = New System.Drawing.Point(49, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(582, 6)
        Me.Label1.TabIndex = 16
        '
        'btnRestore
        '
        Me.btnRestore.BackColorOfGp = System.Drawing.Color.SpringGreen
        Me.btnRestore.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnRestore.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnRestore.Corners.All = CType(2, Short)
        Me.btnRestore.Corners.LowerLeft = CType(2, Short)
        Me.btnRestore.Corners.LowerRight = CType(2, Short)
        Me.btnRestore.Corners.UpperLeft = CType(2, Short)
        Me.btnRestore.Corners.UpperRight = CType(2, Short)
        Me.btnRestore.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRestore.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnRestore.ForeColor = System.Drawing.Color.Yellow
        Me.btnRestore.GlassGlowColor = System.Drawing.Color.PaleGoldenrod
        Me.btnRestore.Location = New System.Drawing.Point(148, 12)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(90, 76)
        Me.btnRestore.TabIndex = 18
        Me.btnRestore.Text = "Restore"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(244, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "timOut"
        '
        'txtTimOut1
        '
        Me.txtTimOut1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTimOut1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtTimOut1.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtTimOut1.Location = New System.Drawing.Point(246, 32)
        Me.txtTimOut1.Name = "txtTimOut1"
        Me.txtTimOut1.Size = New System.Drawing.Size(56, 20)
        Me.txtTimOut1.StatusBarText.StatusBarText = Nothing
        Me.txtTimOut1.TabIndex = 20
        Me.txtTimOut1.Text = "50000"
        '
        'txtSavePath
        '
        Me.txtSavePath.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtSavePath.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtSavePath.Enabled = False
        Me.txtSavePath.EntryRange.DateMax = New Date(0L)
        Me.txtSavePath.EntryRange.DateMin = New Date(0L)
        Me.txtSavePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSavePath.Location = New System.Drawing.Point(247, 58)
        Me.txtSavePath.Name = "txtSavePath"
        Me.txtSavePath.Size = New System.Drawing.Size(347, 26)
        Me.txtSavePath.TabIndex = 21
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.CButton1.Border.Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = True
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CButton1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton1.ForeColor = System.Drawing.Color.White
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = False
        Me.CButton1.Location = New System.Drawing.Point(600, 60)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(38, 25)
        Me.CButton1.TabIndex = 22
        Me.CButton1.Text = "..."
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'frmBACKUP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(678, 439)
        Me.Controls.Add(Me.CButton1)
        Me.Controls.Add(Me.txtSavePath)
        Me.Controls.Add(Me.txtTimOut1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBackup)
        Me.Controls.Add(Me.txtSELECTED1)
        Me.Controls.Add(Me.lblSELECTED1)
        Me.Controls.Add(Me.lstViewCO1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBACKUP"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BACKUP/RESTORE"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.lstViewCO1, 0)
        Me.Controls.SetChildIndex(Me.lblSELECTED1, 0)
        Me.Controls.SetChildIndex(Me.txtSELECTED1, 0)
        Me.Controls.SetChildIndex(Me.btnBackup, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnRestore, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtTimOut1, 0)
        Me.Controls.SetChildIndex(Me.txtSavePath, 0)
        Me.Controls.SetChildIndex(Me.CButton1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstViewCO1 As HisabSys.Controls.LstView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtSELECTED1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSELECTED1 As System.Windows.Forms.Label
    Friend WithEvents btnBackup As HisabSys.Controls.xButton
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents btnRestore As HisabSys.Controls.xButton
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTimOut1 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtSavePath As HisabSys.Controls.TxtBox
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
End Class
End Namespace
