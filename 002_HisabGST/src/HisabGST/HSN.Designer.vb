Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HSN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HSN))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtHSN = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtDescription = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.cboTaxType = New HisabSys.Controls.CboBox()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.cboUnit = New HisabSys.Controls.CboBox()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.btnReplace = New HisabSys.Controls.CButton()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.CboNewHSN = New HisabSys.Controls.CboBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.CboOldHSN = New HisabSys.Controls.CboBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me
        Me.oAEM1.FocusForEdit = Me
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 20
        Me.ListBox1.Location = New System.Drawing.Point(12, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(160, 204)
        Me.ListBox1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(205, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 24)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "HSN"
        '
        'txtHSN
        '
        Me.txtHSN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHSN.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtHSN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHSN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHSN.Location = New System.Drawing.Point(322, 12)
        Me.txtHSN.Name = "txtHSN"
        Me.txtHSN.Size = New System.Drawing.Size(134, 29)
        Me.txtHSN.StatusBarText.StatusBarText = Nothing
        Me.txtHSN.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(205, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 24)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDescription.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDescription.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtDescription.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(322, 46)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(242, 29)
        Me.txtDescription.StatusBarText.StatusBarText = Nothing
        Me.txtDescription.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Location = New System.Drawing.Point(204, 178)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 37)
        Me.Panel1.TabIndex = 2
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(273, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(183, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(93, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnAdd.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdd.Border.ModeOn = True
        Me.btnAdd.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(3, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'cboTaxType
        '
        Me.cboTaxType.DataFillProperty.Sql = Nothing
        Me.cboTaxType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTaxType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTaxType.IntegralHeight = False
        Me.cboTaxType.Location = New System.Drawing.Point(322, 117)
        Me.cboTaxType.MaxDropDownItems = 3
        Me.cboTaxType.Name = "cboTaxType"
        Me.cboTaxType.Size = New System.Drawing.Size(242, 30)
        Me.cboTaxType.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(205, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 24)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "TAX %"
        '
        'cboUnit
        '
        Me.cboUnit.DataFillProperty.Sql = Nothing
        Me.cboUnit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnit.IntegralHeight = False
        Me.cboUnit.Location = New System.Drawing.Point(322, 81)
        Me.cboUnit.MaxDropDownItems = 4
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(242, 30)
        Me.cboUnit.TabIndex = 13
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.ForeColor = System.Drawing.Color.Maroon
        Me.lblUnit.Location = New System.Drawing.Point(205, 84)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(46, 24)
        Me.lblUnit.TabIndex = 15
        Me.lblUnit.Text = "Unit"
        '
        'Panel2
        '
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Controls.Add(Me.btnReplace)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.CboNewHSN)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.CboOldHSN)
        Me.Panel2.Location = New System.Drawing.Point(617, 11)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(257, 158)
        Me.Panel2.TabIndex = 17
        '
        'btnReplace
        '
        Me.btnReplace.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnReplace.Border.Color = System.Drawing.Color.DimGray
        Me.btnReplace.Border.ModeOn = True
        Me.btnReplace.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnReplace.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnReplace.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnReplace.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnReplace.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnReplace.ForeColor = System.Drawing.Color.Black
        Me.btnReplace.ImageIndex = 0
        Me.btnReplace.IsClicked = False
        Me.btnReplace.Location = New System.Drawing.Point(127, 113)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(111, 33)
        Me.btnReplace.TabIndex = 22
        Me.btnReplace.Text = "Replace"
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 24)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "New HSN"
        '
        'CboNewHSN
        '
        Me.CboNewHSN.DataFillProperty.Sql = Nothing
        Me.CboNewHSN.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboNewHSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNewHSN.IntegralHeight = False
        Me.CboNewHSN.Location = New System.Drawing.Point(114, 72)
        Me.CboNewHSN.MaxDropDownItems = 4
        Me.CboNewHSN.Name = "CboNewHSN"
        Me.CboNewHSN.Size = New System.Drawing.Size(135, 30)
        Me.CboNewHSN.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 24)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Old HSN"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 24)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Replace .."
        '
        'CboOldHSN
        '
        Me.CboOldHSN.DataFillProperty.Sql = Nothing
        Me.CboOldHSN.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboOldHSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOldHSN.IntegralHeight = False
        Me.CboOldHSN.Location = New System.Drawing.Point(114, 36)
        Me.CboOldHSN.MaxDropDownItems = 4
        Me.CboOldHSN.Name = "CboOldHSN"
        Me.CboOldHSN.Size = New System.Drawing.Size(135, 30)
        Me.CboOldHSN.TabIndex = 18
        '
        'HSN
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
        Me.ClientSize = New System.Drawing.Size(886, 225)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cboTaxType)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboUnit)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtHSN)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ListBox1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "HSN"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ITEM HSN"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtHSN, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblUnit, 0)
        Me.Controls.SetChildIndex(Me.cboUnit, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.cboTaxType, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtHSN As HisabSys.Controls.TxtBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtDescription As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents cboTaxType As HisabSys.Controls.CboBox
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents cboUnit As HisabSys.Controls.CboBox
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents btnReplace As HisabSys.Controls.CButton
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents CboNewHSN As HisabSys.Controls.CboBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents CboOldHSN As HisabSys.Controls.CboBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
End Class
End Namespace
