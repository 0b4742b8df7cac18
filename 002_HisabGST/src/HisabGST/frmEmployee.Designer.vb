Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmployee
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmployee))
        Me.Label5 = New HisabSys.Controls.Label()
        Me.txtGardian = New HisabSys.Controls.TxtBox()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.Label1 = New HisabSys.Controls.Label()
        Me.TxtAddress = New HisabSys.Controls.TxtBox()
        Me.txtNM = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.Label7 = New HisabSys.Controls.Label()
        Me.txtBank = New HisabSys.Controls.TxtBox()
        Me.txtCrPeriod = New HisabSys.Controls.TxtBoxNum()
        Me.txtDesignation = New HisabSys.Controls.TxtBox()
        Me.txtContact = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.txtRemarks = New HisabSys.Controls.TxtBox()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Label13 = New HisabSys.Controls.Label()
        Me.cboUnderGroup = New HisabSys.Controls.CboBox()
        Me.Label15 = New HisabSys.Controls.Label()
        Me.cboSEX = New HisabSys.Controls.CboBox()
        Me.Label16 = New HisabSys.Controls.Label()
        Me.Label17 = New HisabSys.Controls.Label()
        Me.txtPIN = New HisabSys.Controls.TxtBox()
        Me.cboState = New HisabSys.Controls.CboBox()
        Me.Label19 = New HisabSys.Controls.LabelSp()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.LabelSp2 = New HisabSys.Controls.LabelSp()
        Me.txtGSTN = New HisabSys.Controls.TxtBox()
        Me.LabelSp3 = New HisabSys.Controls.LabelSp()
        Me.txtEmail = New HisabSys.Controls.TxtBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(156, 24)
        Me.Label5.StatusBarText.StatusBarText = Nothing
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Father / Husband"
        '
        'txtGardian
        '
        Me.txtGardian.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGardian.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtGardian.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtGardian.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtGardian.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGardian.Location = New System.Drawing.Point(204, 39)
        Me.txtGardian.Name = "txtGardian"
        Me.txtGardian.Size = New System.Drawing.Size(248, 29)
        Me.txtGardian.StatusBarText.StatusBarText = Nothing
        Me.txtGardian.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.StatusBarText.StatusBarText = Nothing
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Name"
        '
        'TxtAddress
        '
        Me.TxtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Location = New System.Drawing.Point(204, 74)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.Size = New System.Drawing.Size(501, 29)
        Me.TxtAddress.StatusBarText.StatusBarText = Nothing
        Me.TxtAddress.TabIndex = 2
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtNM.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNM.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(204, 5)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(502, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 0
        Me.txtNM.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Location = New System.Drawing.Point(126, 370)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 19
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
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
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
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
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 3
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
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 2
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
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(92, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 1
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
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.GradientPath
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 329)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 24)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Bank Details"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 24)
        Me.Label7.StatusBarText.StatusBarText = Nothing
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Designation"
        '
        'txtBank
        '
        Me.txtBank.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBank.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtBank.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBank.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBank.Location = New System.Drawing.Point(204, 324)
        Me.txtBank.Name = "txtBank"
        Me.txtBank.Size = New System.Drawing.Size(501, 29)
        Me.txtBank.StatusBarText.StatusBarText = Nothing
        Me.txtBank.TabIndex = 15
        '
        'txtCrPeriod
        '
        Me.txtCrPeriod.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCrPeriod.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtCrPeriod.EntryNumber.AllowNegative = False
        Me.txtCrPeriod.EntryValidity.ShowErrorIcon = False
        Me.txtCrPeriod.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtCrPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCrPeriod.Location = New System.Drawing.Point(443, 109)
        Me.txtCrPeriod.Name = "txtCrPeriod"
        Me.txtCrPeriod.NextKey = HisabSys.eNextByTab.Auto
        Me.txtCrPeriod.Size = New System.Drawing.Size(53, 29)
        Me.txtCrPeriod.StatusBarText.StatusBarText = Nothing
        Me.txtCrPeriod.TabIndex = 4
        Me.txtCrPeriod.VfpLike = True
        '
        'txtDesignation
        '
        Me.txtDesignation.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDesignation.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtDesignation.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtDesignation.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtDesignation.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesignation.Location = New System.Drawing.Point(204, 251)
        Me.txtDesignation.Name = "txtDesignation"
        Me.txtDesignation.Size = New System.Drawing.Size(501, 29)
        Me.txtDesignation.StatusBarText.StatusBarText = Nothing
        Me.txtDesignation.TabIndex = 12
        '
        'txtContact
        '
        Me.txtContact.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtContact.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtContact.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtContact.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(204, 109)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.NextKey = HisabSys.eNextByTab.Single
        Me.txtContact.Size = New System.Drawing.Size(175, 29)
        Me.txtContact.StatusBarText.StatusBarText = Nothing
        Me.txtContact.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(7, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 24)
        Me.Label10.StatusBarText.StatusBarText = Nothing
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Contact No"
        '
        'txtRemarks
        '
        Me.txtRemarks.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRemarks.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtRemarks.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtRemarks.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(545, 286)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(160, 29)
        Me.txtRemarks.StatusBarText.StatusBarText = Nothing
        Me.txtRemarks.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(453, 291)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 24)
        Me.Label11.StatusBarText.StatusBarText = Nothing
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Remarks"
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.txtNM
        Me.oAEM1.FocusForEdit = Me.txtNM
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(248, 411)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 20
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Maroon
        Me.Label13.Location = New System.Drawing.Point(7, 295)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 24)
        Me.Label13.StatusBarText.StatusBarText = Nothing
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "Group"
        '
        'cboUnderGroup
        '
        Me.cboUnderGroup.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboUnderGroup.DataFillProperty.Sql = Nothing
        Me.cboUnderGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUnderGroup.EntryValidity.Required = True
        Me.cboUnderGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnderGroup.IntegralHeight = False
        Me.cboUnderGroup.IsChangedByDesigner = True
        Me.cboUnderGroup.Location = New System.Drawing.Point(204, 287)
        Me.cboUnderGroup.Name = "cboUnderGroup"
        Me.cboUnderGroup.Size = New System.Drawing.Size(232, 30)
        Me.cboUnderGroup.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(523, 114)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 24)
        Me.Label15.StatusBarText.StatusBarText = Nothing
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "SEX"
        '
        'cboSEX
        '
        Me.cboSEX.DataFillProperty.Sql = Nothing
        Me.cboSEX.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSEX.EntryValidity.ShowErrorIcon = False
        Me.cboSEX.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSEX.IsChangedByDesigner = True
        Me.cboSEX.Items.AddRange(New Object() {"Male", "Female", "Other"})
        Me.cboSEX.Location = New System.Drawing.Point(578, 111)
        Me.cboSEX.Name = "cboSEX"
        Me.cboSEX.Size = New System.Drawing.Size(127, 30)
        Me.cboSEX.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(392, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 24)
        Me.Label16.StatusBarText.StatusBarText = Nothing
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "Age"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(470, 149)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 24)
        Me.Label17.StatusBarText.StatusBarText = Nothing
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "Pin No"
        '
        'txtPIN
        '
        Me.txtPIN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPIN.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtPIN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPIN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPIN.Location = New System.Drawing.Point(551, 146)
        Me.txtPIN.MaxLength = 6
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.NextKey = HisabSys.eNextByTab.Single
        Me.txtPIN.Size = New System.Drawing.Size(154, 29)
        Me.txtPIN.StatusBarText.StatusBarText = Nothing
        Me.txtPIN.TabIndex = 7
        '
        'cboState
        '
        Me.cboState.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboState.DataFillProperty.Sql = Nothing
        Me.cboState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboState.EntryValidity.Required = True
        Me.cboState.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboState.IntegralHeight = False
        Me.cboState.IsChangedByDesigner = True
        Me.cboState.Items.AddRange(New Object() {"WEST BENGAL", "JHARKHAND", "BIHAR", "ORISSA"})
        Me.cboState.Location = New System.Drawing.Point(204, 143)
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(249, 30)
        Me.cboState.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(7, 149)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 24)
        Me.Label19.TabIndex = 25
        Me.Label19.Text = "State"
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(467, 184)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(110, 24)
        Me.LabelSp1.TabIndex = 37
        Me.LabelSp1.Text = "Date of Birth"
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtJournalDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(605, 180)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.ShowErrorIcon = False
        Me.dtJournalDt.Size = New System.Drawing.Size(100, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 11
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.TextSelectFull = True
        Me.dtJournalDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtJournalDt.Value = "null"
        '
        'LabelSp2
        '
        Me.LabelSp2.AutoSize = True
        Me.LabelSp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp2.Location = New System.Drawing.Point(7, 220)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(49, 24)
        Me.LabelSp2.TabIndex = 27
        Me.LabelSp2.Text = "PAN"
        '
        'txtGSTN
        '
        Me.txtGSTN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGSTN.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtGSTN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtGSTN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtGSTN.EntryTimeCasing = HisabSys.eEntryCaseMask.UpperCaseOnly
        Me.txtGSTN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGSTN.Location = New System.Drawing.Point(204, 216)
        Me.txtGSTN.MaxLength = 15
        Me.txtGSTN.Name = "txtGSTN"
        Me.txtGSTN.Size = New System.Drawing.Size(249, 29)
        Me.txtGSTN.StatusBarText.StatusBarText = Nothing
        Me.txtGSTN.TabIndex = 10
        '
        'LabelSp3
        '
        Me.LabelSp3.AutoSize = True
        Me.LabelSp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp3.Location = New System.Drawing.Point(7, 184)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(55, 24)
        Me.LabelSp3.TabIndex = 26
        Me.LabelSp3.Text = "email"
        '
        'txtEmail
        '
        Me.txtEmail.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtEmail.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtEmail.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtEmail.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(204, 179)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(248, 29)
        Me.txtEmail.StatusBarText.StatusBarText = Nothing
        Me.txtEmail.TabIndex = 8
        '
        'frmEmployee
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
        Me.ClientSize = New System.Drawing.Size(724, 454)
        Me.Controls.Add(Me.LabelSp3)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.LabelSp2)
        Me.Controls.Add(Me.txtGSTN)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtPIN)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cboSEX)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cboUnderGroup)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.txtCrPeriod)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtGardian)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.txtDesignation)
        Me.Controls.Add(Me.txtBank)
        Me.Controls.Add(Me.txtContact)
        Me.Controls.Add(Me.TxtAddress)
        Me.Controls.Add(Me.txtNM)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmployee"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Employee"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.TxtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtContact, 0)
        Me.Controls.SetChildIndex(Me.txtBank, 0)
        Me.Controls.SetChildIndex(Me.txtDesignation, 0)
        Me.Controls.SetChildIndex(Me.txtRemarks, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.txtGardian, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtCrPeriod, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.cboUnderGroup, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.cboSEX, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.txtPIN, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.cboState, 0)
        Me.Controls.SetChildIndex(Me.txtGSTN, 0)
        Me.Controls.SetChildIndex(Me.LabelSp2, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        Me.Controls.SetChildIndex(Me.txtEmail, 0)
        Me.Controls.SetChildIndex(Me.LabelSp3, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents txtGardian As HisabSys.Controls.TxtBox
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents TxtAddress As HisabSys.Controls.TxtBox
    Friend WithEvents txtNM As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents txtBank As HisabSys.Controls.TxtBox
    Friend WithEvents txtCrPeriod As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtDesignation As HisabSys.Controls.TxtBox
    Friend WithEvents txtContact As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label13 As HisabSys.Controls.Label
    Friend WithEvents cboUnderGroup As HisabSys.Controls.CboBox
    Friend WithEvents Label15 As HisabSys.Controls.Label
    Friend WithEvents cboSEX As HisabSys.Controls.CboBox
    Friend WithEvents Label16 As HisabSys.Controls.Label
    Friend WithEvents Label17 As HisabSys.Controls.Label
    Friend WithEvents txtPIN As HisabSys.Controls.TxtBox
    Friend WithEvents cboState As HisabSys.Controls.CboBox
    Friend WithEvents Label19 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents LabelSp2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGSTN As HisabSys.Controls.TxtBox
    Friend WithEvents LabelSp3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtEmail As HisabSys.Controls.TxtBox
End Class
End Namespace
