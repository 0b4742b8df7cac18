Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Units_Compound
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Units_Compound))
        Me.cboFirstUnit = New HisabSys.Controls.CboBox()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.cboSecondUnit = New HisabSys.Controls.CboBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.txtConversion = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtSymbol = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.OAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboFirstUnit
        '
        Me.cboFirstUnit.DataFillProperty.Sql = Nothing
        Me.cboFirstUnit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFirstUnit.EntryValidity.Required = True
        Me.cboFirstUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFirstUnit.IntegralHeight = False
        Me.cboFirstUnit.IsChangedByDesigner = True
        Me.cboFirstUnit.Location = New System.Drawing.Point(204, 63)
        Me.cboFirstUnit.Name = "cboFirstUnit"
        Me.cboFirstUnit.Size = New System.Drawing.Size(194, 30)
        Me.cboFirstUnit.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(201, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 24)
        Me.Label2.TabIndex = 103
        Me.Label2.Text = "First Unit"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(531, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 16)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "Example: Box of 3 Pcs"
        '
        'cboSecondUnit
        '
        Me.cboSecondUnit.DataFillProperty.Sql = Nothing
        Me.cboSecondUnit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSecondUnit.EntryValidity.Required = True
        Me.cboSecondUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSecondUnit.IntegralHeight = False
        Me.cboSecondUnit.IsChangedByDesigner = True
        Me.cboSecondUnit.Location = New System.Drawing.Point(552, 63)
        Me.cboSecondUnit.Name = "cboSecondUnit"
        Me.cboSecondUnit.Size = New System.Drawing.Size(209, 30)
        Me.cboSecondUnit.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(569, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 24)
        Me.Label3.TabIndex = 106
        Me.Label3.Text = "Second Unit"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(404, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 24)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "Convertion Ratio"
        '
        'txtConversion
        '
        Me.txtConversion.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtConversion.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtConversion.EntryNumber.DecimalLength = 1
        Me.txtConversion.EntryValidity.Required = True
        Me.txtConversion.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtConversion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtConversion.Location = New System.Drawing.Point(443, 63)
        Me.txtConversion.Name = "txtConversion"
        Me.txtConversion.Size = New System.Drawing.Size(90, 29)
        Me.txtConversion.StatusBarText.StatusBarText = Nothing
        Me.txtConversion.TabIndex = 1
        Me.txtConversion.Text = "0.0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(227, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 24)
        Me.Label5.TabIndex = 110
        Me.Label5.Text = "Unit Symbol"
        '
        'txtSymbol
        '
        Me.txtSymbol.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtSymbol.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtSymbol.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtSymbol.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtSymbol.EntryTimeCasing = HisabSys.eEntryCaseMask.UpperCaseOnly
        Me.txtSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSymbol.Location = New System.Drawing.Point(390, 104)
        Me.txtSymbol.Name = "txtSymbol"
        Me.txtSymbol.NextKey = HisabSys.eNextByTab.Auto
        Me.txtSymbol.Size = New System.Drawing.Size(374, 29)
        Me.txtSymbol.StatusBarText.StatusBarText = Nothing
        Me.txtSymbol.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Location = New System.Drawing.Point(260, 141)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(453, 37)
        Me.Panel1.TabIndex = 4
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(363, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(273, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(183, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnAdd.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdd.Border.ModeOn = True
        Me.btnAdd.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(93, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(3, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(410, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 24)
        Me.Label6.TabIndex = 112
        Me.Label6.Text = "of"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 20
        Me.ListBox1.Location = New System.Drawing.Point(12, 11)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(178, 164)
        Me.ListBox1.TabIndex = 113
        '
        'OAEM1
        '
        Me.OAEM1.CancelByEsc = True
        Me.OAEM1.FocusForAdd = Me.cboFirstUnit
        Me.OAEM1.FocusForEdit = Me.cboFirstUnit
        Me.OAEM1.HideCloseBoxOnAEM = True
        '
        'Units_Compound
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
        Me.ClientSize = New System.Drawing.Size(773, 182)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSymbol)
        Me.Controls.Add(Me.txtConversion)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboSecondUnit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboFirstUnit)
        Me.Controls.Add(Me.Label2)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Units_Compound"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Units_Compound"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cboFirstUnit, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cboSecondUnit, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.txtConversion, 0)
        Me.Controls.SetChildIndex(Me.txtSymbol, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboFirstUnit As HisabSys.Controls.CboBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents cboSecondUnit As HisabSys.Controls.CboBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtConversion As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtSymbol As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents OAEM1 As HisabSys.AEM.oAddEditModeController
End Class
End Namespace
