Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItems1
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
        Dim Code128Generator1 As DevExpress.XtraPrinting.BarCode.Code128Generator = New DevExpress.XtraPrinting.BarCode.Code128Generator()
        Dim QRCodeGenerator1 As DevExpress.XtraPrinting.BarCode.QRCodeGenerator = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmItems1))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.txtNM = New HisabSys.Controls.TxtBox()
        Me.txtHSN = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.lblHSN = New HisabSys.Controls.LabelSp()
        Me.cboUnit = New HisabSys.Controls.CboBox()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.cboMFG = New HisabSys.Controls.CboBox()
        Me.lblMFG = New HisabSys.Controls.LabelSp()
        Me.cboTaxType = New HisabSys.Controls.CboBox()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.lblAlias = New HisabSys.Controls.LabelSp()
        Me.txtAlias = New HisabSys.Controls.TxtBox()
        Me.BarCodeControl2 = New DevExpress.XtraEditors.BarCodeControl()
        Me.BarCodeControl1 = New DevExpress.XtraEditors.BarCodeControl()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.chkInactive = New HisabSys.Controls.ChkBox()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.txtNBCC = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtPacking = New HisabSys.Controls.TxtBox()
        Me.txtDrugType = New HisabSys.Controls.TxtBox()
        Me.cboBin = New HisabSys.Controls.CboBox()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.cboAddlCessOn = New HisabSys.Controls.CboBox()
        Me.LabelSp2 = New HisabSys.Controls.LabelSp()
        Me.LabelSp3 = New HisabSys.Controls.LabelSp()
        Me.txtAddlCess = New HisabSys.Controls.TxtBoxNum()
        Me.LabelSp4 = New HisabSys.Controls.LabelSp()
        Me.txtBarcode = New HisabSys.Controls.TxtBox()
        Me.ChkMaintainBatch = New HisabSys.Controls.ChkBox()
        Me.ChkCessOnMrp = New HisabSys.Controls.ChkBox()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.txtNM
        Me.oAEM1.FocusForEdit = Me.txtNM
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNM.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNM.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(147, 8)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(421, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 0
        '
        'txtHSN
        '
        Me.txtHSN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHSN.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtHSN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHSN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHSN.Location = New System.Drawing.Point(147, 118)
        Me.txtHSN.Name = "txtHSN"
        Me.txtHSN.NextKey = HisabSys.eNextByTab.Auto
        Me.txtHSN.Size = New System.Drawing.Size(162, 29)
        Me.txtHSN.StatusBarText.StatusBarText = Nothing
        Me.txtHSN.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Name"
        '
        'lblHSN
        '
        Me.lblHSN.AutoSize = True
        Me.lblHSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHSN.Location = New System.Drawing.Point(21, 118)
        Me.lblHSN.Name = "lblHSN"
        Me.lblHSN.Size = New System.Drawing.Size(50, 24)
        Me.lblHSN.TabIndex = 18
        Me.lblHSN.Text = "HSN"
        '
        'cboUnit
        '
        Me.cboUnit.DataFillProperty.Sql = Nothing
        Me.cboUnit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnit.IntegralHeight = False
        Me.cboUnit.Location = New System.Drawing.Point(147, 153)
        Me.cboUnit.MaxDropDownItems = 4
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(242, 30)
        Me.cboUnit.TabIndex = 5
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.ForeColor = System.Drawing.Color.Maroon
        Me.lblUnit.Location = New System.Drawing.Point(21, 156)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(46, 24)
        Me.lblUnit.TabIndex = 19
        Me.lblUnit.Text = "Unit"
        '
        'cboMFG
        '
        Me.cboMFG.DataFillProperty.Sql = Nothing
        Me.cboMFG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboMFG.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMFG.IntegralHeight = False
        Me.cboMFG.Location = New System.Drawing.Point(147, 190)
        Me.cboMFG.MaxDropDownItems = 6
        Me.cboMFG.Name = "cboMFG"
        Me.cboMFG.Size = New System.Drawing.Size(241, 30)
        Me.cboMFG.TabIndex = 6
        '
        'lblMFG
        '
        Me.lblMFG.AutoSize = True
        Me.lblMFG.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMFG.ForeColor = System.Drawing.Color.Maroon
        Me.lblMFG.Location = New System.Drawing.Point(21, 193)
        Me.lblMFG.Name = "lblMFG"
        Me.lblMFG.Size = New System.Drawing.Size(84, 24)
        Me.lblMFG.TabIndex = 20
        Me.lblMFG.Text = "MFG By"
        '
        'cboTaxType
        '
        Me.cboTaxType.DataFillProperty.Sql = Nothing
        Me.cboTaxType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTaxType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTaxType.IntegralHeight = False
        Me.cboTaxType.Location = New System.Drawing.Point(147, 226)
        Me.cboTaxType.MaxDropDownItems = 3
        Me.cboTaxType.Name = "cboTaxType"
        Me.cboTaxType.Size = New System.Drawing.Size(242, 30)
        Me.cboTaxType.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(21, 229)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 24)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "TAX %"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(25, 382)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 16
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Controls.Add(Me.btnExit)
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnEdit)
        Me.Panel2.Controls.Add(Me.btnAdd)
        Me.Panel2.Controls.Add(Me.btnPrint)
        Me.Panel2.Controls.Add(Me.btnFind)
        Me.Panel2.Location = New System.Drawing.Point(369, 378)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(541, 37)
        Me.Panel2.TabIndex = 15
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
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 11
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
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 10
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
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 9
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
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(92, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnFind.Border.Color = System.Drawing.Color.DimGray
        Me.btnFind.Border.ModeOn = True
        Me.btnFind.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFind.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFind.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnFind.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFind.ForeColor = System.Drawing.Color.Black
        Me.btnFind.ImageIndex = 0
        Me.btnFind.IsClicked = False
        Me.btnFind.Location = New System.Drawing.Point(2, 2)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(87, 33)
        Me.btnFind.TabIndex = 0
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'lblAlias
        '
        Me.lblAlias.AutoSize = True
        Me.lblAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlias.Location = New System.Drawing.Point(585, 12)
        Me.lblAlias.Name = "lblAlias"
        Me.lblAlias.Size = New System.Drawing.Size(50, 24)
        Me.lblAlias.TabIndex = 16
        Me.lblAlias.Text = "Alias"
        '
        'txtAlias
        '
        Me.txtAlias.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAlias.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAlias.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtAlias.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlias.Location = New System.Drawing.Point(641, 9)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Size = New System.Drawing.Size(267, 29)
        Me.txtAlias.StatusBarText.StatusBarText = Nothing
        Me.txtAlias.TabIndex = 1
        '
        'BarCodeControl2
        '
        Me.BarCodeControl2.AutoModule = True
        Me.BarCodeControl2.Location = New System.Drawing.Point(758, 229)
        Me.BarCodeControl2.Name = "BarCodeControl2"
        Me.BarCodeControl2.Padding = New System.Windows.Forms.Padding(10, 2, 10, 0)
        Me.BarCodeControl2.Size = New System.Drawing.Size(150, 47)
        Code128Generator1.CharacterSet = DevExpress.XtraPrinting.BarCode.Code128Charset.CharsetAuto
        Me.BarCodeControl2.Symbology = Code128Generator1
        Me.BarCodeControl2.TabIndex = 30
        '
        'BarCodeControl1
        '
        Me.BarCodeControl1.AutoModule = True
        Me.BarCodeControl1.Location = New System.Drawing.Point(758, 44)
        Me.BarCodeControl1.Name = "BarCodeControl1"
        Me.BarCodeControl1.Padding = New System.Windows.Forms.Padding(10, 2, 10, 0)
        Me.BarCodeControl1.ShowText = False
        Me.BarCodeControl1.Size = New System.Drawing.Size(150, 150)
        QRCodeGenerator1.ErrorCorrectionLevel = DevExpress.XtraPrinting.BarCode.QRCodeErrorCorrectionLevel.H
        QRCodeGenerator1.Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.Version1
        Me.BarCodeControl1.Symbology = QRCodeGenerator1
        Me.BarCodeControl1.TabIndex = 29
        '
        'txtCessPercent
        '
        Me.txtCessPercent.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCessPercent.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtCessPercent.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtCessPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCessPercent.Location = New System.Drawing.Point(147, 262)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.NextKey = HisabSys.eNextByTab.Single
        Me.txtCessPercent.Size = New System.Drawing.Size(66, 29)
        Me.txtCessPercent.StatusBarText.StatusBarText = Nothing
        Me.txtCessPercent.TabIndex = 8
        Me.txtCessPercent.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtCessPercent.VfpLike = True
        '
        'chkInactive
        '
        Me.chkInactive.BackColor = System.Drawing.Color.Transparent
        Me.chkInactive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInactive.Location = New System.Drawing.Point(804, 301)
        Me.chkInactive.Name = "chkInactive"
        Me.chkInactive.Size = New System.Drawing.Size(104, 24)
        Me.chkInactive.TabIndex = 28
        Me.chkInactive.Text = "Inactive"
        Me.chkInactive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkInactive.TextForNormal = "Inactive"
        Me.chkInactive.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 267)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 24)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "CESS%"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(445, 153)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 24)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Addl Cess"
        '
        'txtNBCC
        '
        Me.txtNBCC.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNBCC.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNBCC.EntryNumber.DecimalLength = 2
        Me.txtNBCC.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtNBCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNBCC.IsChangedByDesigner = True
        Me.txtNBCC.Location = New System.Drawing.Point(551, 111)
        Me.txtNBCC.Name = "txtNBCC"
        Me.txtNBCC.NextKey = HisabSys.eNextByTab.Single
        Me.txtNBCC.Size = New System.Drawing.Size(64, 29)
        Me.txtNBCC.StatusBarText.StatusBarText = Nothing
        Me.txtNBCC.TabIndex = 11
        Me.txtNBCC.Text = "0.00"
        Me.txtNBCC.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtNBCC.VfpLike = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(21, 297)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 24)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Drug Type"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(21, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 24)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Packing"
        '
        'txtPacking
        '
        Me.txtPacking.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPacking.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtPacking.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPacking.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPacking.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPacking.Location = New System.Drawing.Point(147, 80)
        Me.txtPacking.Name = "txtPacking"
        Me.txtPacking.Size = New System.Drawing.Size(162, 29)
        Me.txtPacking.StatusBarText.StatusBarText = Nothing
        Me.txtPacking.TabIndex = 3
        '
        'txtDrugType
        '
        Me.txtDrugType.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrugType.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDrugType.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtDrugType.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtDrugType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrugType.Location = New System.Drawing.Point(147, 297)
        Me.txtDrugType.Name = "txtDrugType"
        Me.txtDrugType.Size = New System.Drawing.Size(162, 29)
        Me.txtDrugType.StatusBarText.StatusBarText = Nothing
        Me.txtDrugType.TabIndex = 9
        '
        'cboBin
        '
        Me.cboBin.DataFillProperty.Sql = Nothing
        Me.cboBin.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBin.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBin.IntegralHeight = False
        Me.cboBin.Location = New System.Drawing.Point(145, 332)
        Me.cboBin.MaxDropDownItems = 3
        Me.cboBin.Name = "cboBin"
        Me.cboBin.Size = New System.Drawing.Size(244, 30)
        Me.cboBin.TabIndex = 10
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(21, 337)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(94, 24)
        Me.LabelSp1.TabIndex = 24
        Me.LabelSp1.Text = "Bin / Rack"
        '
        'cboAddlCessOn
        '
        Me.cboAddlCessOn.DataFillProperty.Sql = Nothing
        Me.cboAddlCessOn.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAddlCessOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAddlCessOn.IntegralHeight = False
        Me.cboAddlCessOn.Items.AddRange(New Object() {"Percentage", "Per Main Unit", "Per Alt Unit"})
        Me.cboAddlCessOn.Location = New System.Drawing.Point(551, 186)
        Me.cboAddlCessOn.MaxDropDownItems = 3
        Me.cboAddlCessOn.Name = "cboAddlCessOn"
        Me.cboAddlCessOn.Size = New System.Drawing.Size(201, 30)
        Me.cboAddlCessOn.TabIndex = 13
        '
        'LabelSp2
        '
        Me.LabelSp2.AutoSize = True
        Me.LabelSp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp2.Location = New System.Drawing.Point(418, 190)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(123, 24)
        Me.LabelSp2.TabIndex = 27
        Me.LabelSp2.Text = "Addl Cess on"
        '
        'LabelSp3
        '
        Me.LabelSp3.AutoSize = True
        Me.LabelSp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp3.Location = New System.Drawing.Point(463, 116)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(78, 24)
        Me.LabelSp3.TabIndex = 25
        Me.LabelSp3.Text = "NCCD%"
        '
        'txtAddlCess
        '
        Me.txtAddlCess.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddlCess.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddlCess.EntryNumber.DecimalLength = 2
        Me.txtAddlCess.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtAddlCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddlCess.Location = New System.Drawing.Point(551, 148)
        Me.txtAddlCess.Name = "txtAddlCess"
        Me.txtAddlCess.NextKey = HisabSys.eNextByTab.Single
        Me.txtAddlCess.Size = New System.Drawing.Size(103, 29)
        Me.txtAddlCess.StatusBarText.StatusBarText = Nothing
        Me.txtAddlCess.TabIndex = 12
        Me.txtAddlCess.Text = "0.00"
        Me.txtAddlCess.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtAddlCess.VfpLike = True
        '
        'LabelSp4
        '
        Me.LabelSp4.AutoSize = True
        Me.LabelSp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp4.Location = New System.Drawing.Point(21, 47)
        Me.LabelSp4.Name = "LabelSp4"
        Me.LabelSp4.Size = New System.Drawing.Size(81, 24)
        Me.LabelSp4.TabIndex = 32
        Me.LabelSp4.Text = "Barcode"
        '
        'txtBarcode
        '
        Me.txtBarcode.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBarcode.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtBarcode.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBarcode.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBarcode.Location = New System.Drawing.Point(147, 44)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Size = New System.Drawing.Size(162, 29)
        Me.txtBarcode.StatusBarText.StatusBarText = Nothing
        Me.txtBarcode.TabIndex = 2
        '
        'ChkMaintainBatch
        '
        Me.ChkMaintainBatch.BackColor = System.Drawing.Color.Transparent
        Me.ChkMaintainBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMaintainBatch.Checked = True
        Me.ChkMaintainBatch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkMaintainBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMaintainBatch.Location = New System.Drawing.Point(408, 222)
        Me.ChkMaintainBatch.Name = "ChkMaintainBatch"
        Me.ChkMaintainBatch.Size = New System.Drawing.Size(157, 24)
        Me.ChkMaintainBatch.TabIndex = 14
        Me.ChkMaintainBatch.Text = "Maintain Batch"
        Me.ChkMaintainBatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkMaintainBatch.TextForNormal = "Maintain Batch"
        Me.ChkMaintainBatch.UseVisualStyleBackColor = False
        '
        'ChkCessOnMrp
        '
        Me.ChkCessOnMrp.AutoSize = True
        Me.ChkCessOnMrp.BackColor = System.Drawing.Color.Transparent
        Me.ChkCessOnMrp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCessOnMrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCessOnMrp.Location = New System.Drawing.Point(765, 332)
        Me.ChkCessOnMrp.Name = "ChkCessOnMrp"
        Me.ChkCessOnMrp.Size = New System.Drawing.Size(144, 28)
        Me.ChkCessOnMrp.TabIndex = 33
        Me.ChkCessOnMrp.Text = "Cess on MRP"
        Me.ChkCessOnMrp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkCessOnMrp.TextForNormal = "Cess on MRP"
        Me.ChkCessOnMrp.UseVisualStyleBackColor = False
        '
        'frmItems1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0S, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(930, 422)
        Me.Controls.Add(Me.ChkCessOnMrp)
        Me.Controls.Add(Me.ChkMaintainBatch)
        Me.Controls.Add(Me.LabelSp4)
        Me.Controls.Add(Me.txtBarcode)
        Me.Controls.Add(Me.LabelSp3)
        Me.Controls.Add(Me.txtAddlCess)
        Me.Controls.Add(Me.LabelSp2)
        Me.Controls.Add(Me.cboAddlCessOn)
        Me.Controls.Add(Me.cboBin)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.txtDrugType)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPacking)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNBCC)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkInactive)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.BarCodeControl1)
        Me.Controls.Add(Me.BarCodeControl2)
        Me.Controls.Add(Me.lblAlias)
        Me.Controls.Add(Me.txtAlias)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cboTaxType)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboMFG)
        Me.Controls.Add(Me.lblMFG)
        Me.Controls.Add(Me.cboUnit)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.lblHSN)
        Me.Controls.Add(Me.txtHSN)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNM)
        Me.Controls.Add(Me.RecNavigator1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmItems1"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Items"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtHSN, 0)
        Me.Controls.SetChildIndex(Me.lblHSN, 0)
        Me.Controls.SetChildIndex(Me.lblUnit, 0)
        Me.Controls.SetChildIndex(Me.cboUnit, 0)
        Me.Controls.SetChildIndex(Me.lblMFG, 0)
        Me.Controls.SetChildIndex(Me.cboMFG, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.cboTaxType, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.txtAlias, 0)
        Me.Controls.SetChildIndex(Me.lblAlias, 0)
        Me.Controls.SetChildIndex(Me.BarCodeControl2, 0)
        Me.Controls.SetChildIndex(Me.BarCodeControl1, 0)
        Me.Controls.SetChildIndex(Me.txtCessPercent, 0)
        Me.Controls.SetChildIndex(Me.chkInactive, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtNBCC, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtPacking, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtDrugType, 0)
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        Me.Controls.SetChildIndex(Me.cboBin, 0)
        Me.Controls.SetChildIndex(Me.cboAddlCessOn, 0)
        Me.Controls.SetChildIndex(Me.LabelSp2, 0)
        Me.Controls.SetChildIndex(Me.txtAddlCess, 0)
        Me.Controls.SetChildIndex(Me.LabelSp3, 0)
        Me.Controls.SetChildIndex(Me.txtBarcode, 0)
        Me.Controls.SetChildIndex(Me.LabelSp4, 0)
        Me.Controls.SetChildIndex(Me.ChkMaintainBatch, 0)
        Me.Controls.SetChildIndex(Me.ChkCessOnMrp, 0)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNM As HisabSys.Controls.TxtBox
    Friend WithEvents lblHSN As HisabSys.Controls.LabelSp
    Friend WithEvents txtHSN As HisabSys.Controls.TxtBox
    Friend WithEvents cboUnit As HisabSys.Controls.CboBox
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents cboMFG As HisabSys.Controls.CboBox
    Friend WithEvents lblMFG As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxType As HisabSys.Controls.CboBox
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents lblAlias As HisabSys.Controls.LabelSp
    Friend WithEvents txtAlias As HisabSys.Controls.TxtBox
    Friend WithEvents BarCodeControl2 As DevExpress.XtraEditors.BarCodeControl
    Friend WithEvents BarCodeControl1 As DevExpress.XtraEditors.BarCodeControl
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents chkInactive As HisabSys.Controls.ChkBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNBCC As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPacking As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrugType As HisabSys.Controls.TxtBox
    Friend WithEvents cboBin As HisabSys.Controls.CboBox
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents cboAddlCessOn As HisabSys.Controls.CboBox
    Friend WithEvents LabelSp2 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtAddlCess As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBarcode As HisabSys.Controls.TxtBox
    Friend WithEvents ChkMaintainBatch As HisabSys.Controls.ChkBox
    Friend WithEvents ChkCessOnMrp As HisabSys.Controls.ChkBox
End Class
End Namespace
