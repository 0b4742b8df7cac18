Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStudent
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStudent))
        Me.Label5 = New HisabSys.Controls.LabelSp
        Me.txtProprietor = New HisabSys.Controls.TxtBox
        Me.Label4 = New HisabSys.Controls.LabelSp
        Me.Label1 = New HisabSys.Controls.LabelSp
        Me.TxtAddress = New HisabSys.Controls.TxtBox
        Me.txtNM = New HisabSys.Controls.TxtBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExit = New HisabSys.Controls.CButton
        Me.btnDelete = New HisabSys.Controls.CButton
        Me.btnEdit = New HisabSys.Controls.CButton
        Me.btnAdd = New HisabSys.Controls.CButton
        Me.btnPrint = New HisabSys.Controls.CButton
        Me.btnFind = New HisabSys.Controls.CButton
        Me.Label3 = New HisabSys.Controls.LabelSp
        Me.Label6 = New HisabSys.Controls.LabelSp
        Me.Label7 = New HisabSys.Controls.LabelSp
        Me.txtBank = New HisabSys.Controls.TxtBox
        Me.txtRegNo = New HisabSys.Controls.TxtBox
        Me.txtContact = New HisabSys.Controls.TxtBox
        Me.Label10 = New HisabSys.Controls.LabelSp
        Me.txtSecurity = New HisabSys.Controls.TxtBox
        Me.Label8 = New HisabSys.Controls.LabelSp
        Me.txtEmail = New HisabSys.Controls.TxtBox
        Me.Label11 = New HisabSys.Controls.LabelSp
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator
        Me.lblRoute = New HisabSys.Controls.LabelSp
        Me.cboRoute = New HisabSys.Controls.CboBox
        Me.lblCustomerGroup = New HisabSys.Controls.LabelSp
        Me.cboUnderGroup = New HisabSys.Controls.CboBox
        Me.txtDistance = New HisabSys.Controls.TxtBoxNum
        Me.Label17 = New HisabSys.Controls.LabelSp
        Me.txtPIN = New HisabSys.Controls.TxtBox
        Me.Label18 = New HisabSys.Controls.LabelSp
        Me.txtVAT = New HisabSys.Controls.TxtBox
        Me.Label19 = New HisabSys.Controls.LabelSp
        Me.cboState = New HisabSys.Controls.CboBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnOpenFile = New HisabSys.Controls.CButton
        Me.cmdDocuments = New HisabSys.Controls.CButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(143, 24)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Guardian Name"
        '
        'txtProprietor
        '
        Me.txtProprietor.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtProprietor.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtProprietor.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtProprietor.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtProprietor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProprietor.Location = New System.Drawing.Point(205, 74)
        Me.txtProprietor.Name = "txtProprietor"
        Me.txtProprietor.Size = New System.Drawing.Size(489, 29)
        Me.txtProprietor.StatusBarText.StatusBarText = Nothing
        Me.txtProprietor.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 24)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Student Name"
        '
        'TxtAddress
        '
        Me.TxtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Location = New System.Drawing.Point(205, 39)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.Size = New System.Drawing.Size(490, 29)
        Me.TxtAddress.StatusBarText.StatusBarText = Nothing
        Me.TxtAddress.TabIndex = 1
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtNM.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNM.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(205, 5)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(490, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 0
        Me.txtNM.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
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
        Me.Panel1.Location = New System.Drawing.Point(88, 466)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 19
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.None
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 3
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
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.None
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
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
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.None
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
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
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.None
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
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
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.None
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(92, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFind.Border.Color = System.Drawing.Color.DimGray
        Me.btnFind.Border.ModeOn = True
        Me.btnFind.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFind.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFind.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.None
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
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 289)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 24)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Bank Details"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 326)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(135, 24)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Distance in KM"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 360)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(138, 24)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Registration No"
        '
        'txtBank
        '
        Me.txtBank.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBank.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtBank.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtBank.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBank.Location = New System.Drawing.Point(205, 284)
        Me.txtBank.Name = "txtBank"
        Me.txtBank.Size = New System.Drawing.Size(490, 29)
        Me.txtBank.StatusBarText.StatusBarText = Nothing
        Me.txtBank.TabIndex = 13
        '
        'txtRegNo
        '
        Me.txtRegNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRegNo.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtRegNo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtRegNo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtRegNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegNo.Location = New System.Drawing.Point(205, 355)
        Me.txtRegNo.Name = "txtRegNo"
        Me.txtRegNo.Size = New System.Drawing.Size(489, 29)
        Me.txtRegNo.StatusBarText.StatusBarText = Nothing
        Me.txtRegNo.TabIndex = 16
        '
        'txtContact
        '
        Me.txtContact.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtContact.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtContact.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtContact.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(205, 110)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.NextKey = HisabSys.eNextByTab.Single
        Me.txtContact.Size = New System.Drawing.Size(146, 29)
        Me.txtContact.StatusBarText.StatusBarText = Nothing
        Me.txtContact.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 24)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Contact No"
        '
        'txtSecurity
        '
        Me.txtSecurity.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtSecurity.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtSecurity.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtSecurity.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtSecurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSecurity.Location = New System.Drawing.Point(205, 390)
        Me.txtSecurity.Name = "txtSecurity"
        Me.txtSecurity.Size = New System.Drawing.Size(444, 29)
        Me.txtSecurity.StatusBarText.StatusBarText = Nothing
        Me.txtSecurity.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 395)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(164, 24)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Saved Documents"
        '
        'txtEmail
        '
        Me.txtEmail.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtEmail.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtEmail.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtEmail.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(205, 179)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(424, 29)
        Me.txtEmail.StatusBarText.StatusBarText = Nothing
        Me.txtEmail.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(13, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 24)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "email"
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
        Me.RecNavigator1.Location = New System.Drawing.Point(210, 507)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 20
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'lblRoute
        '
        Me.lblRoute.AutoSize = True
        Me.lblRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoute.ForeColor = System.Drawing.Color.Maroon
        Me.lblRoute.Location = New System.Drawing.Point(12, 219)
        Me.lblRoute.Name = "lblRoute"
        Me.lblRoute.Size = New System.Drawing.Size(179, 24)
        Me.lblRoute.TabIndex = 30
        Me.lblRoute.Text = "Referance / Route"
        '
        'cboRoute
        '
        Me.cboRoute.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboRoute.DataFillProperty.Sql = Nothing
        Me.cboRoute.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboRoute.EntryValidity.Required = True
        Me.cboRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRoute.IntegralHeight = False
        Me.cboRoute.IsChangedByDesigner = True
        Me.cboRoute.Location = New System.Drawing.Point(205, 213)
        Me.cboRoute.Name = "cboRoute"
        Me.cboRoute.Size = New System.Drawing.Size(230, 30)
        Me.cboRoute.TabIndex = 10
        '
        'lblCustomerGroup
        '
        Me.lblCustomerGroup.AutoSize = True
        Me.lblCustomerGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerGroup.Location = New System.Drawing.Point(12, 254)
        Me.lblCustomerGroup.Name = "lblCustomerGroup"
        Me.lblCustomerGroup.Size = New System.Drawing.Size(120, 24)
        Me.lblCustomerGroup.TabIndex = 32
        Me.lblCustomerGroup.Text = "Under Group"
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
        Me.cboUnderGroup.Location = New System.Drawing.Point(205, 248)
        Me.cboUnderGroup.Name = "cboUnderGroup"
        Me.cboUnderGroup.Size = New System.Drawing.Size(489, 30)
        Me.cboUnderGroup.TabIndex = 12
        '
        'txtDistance
        '
        Me.txtDistance.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDistance.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtDistance.EntryNumber.AllowNegative = False
        Me.txtDistance.EntryValidity.ShowErrorIcon = False
        Me.txtDistance.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.Numbers
        Me.txtDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDistance.Location = New System.Drawing.Point(205, 319)
        Me.txtDistance.Name = "txtDistance"
        Me.txtDistance.NextKey = HisabSys.eNextByTab.Auto
        Me.txtDistance.Size = New System.Drawing.Size(90, 29)
        Me.txtDistance.StatusBarText.StatusBarText = Nothing
        Me.txtDistance.TabIndex = 14
        Me.txtDistance.VfpLike = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(12, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 24)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "PIN"
        '
        'txtPIN
        '
        Me.txtPIN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPIN.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtPIN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPIN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPIN.Location = New System.Drawing.Point(205, 145)
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.Size = New System.Drawing.Size(146, 29)
        Me.txtPIN.StatusBarText.StatusBarText = Nothing
        Me.txtPIN.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(13, 431)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(79, 24)
        Me.Label18.TabIndex = 39
        Me.Label18.Text = "PAN No"
        '
        'txtVAT
        '
        Me.txtVAT.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVAT.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtVAT.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtVAT.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtVAT.EntryTimeCasing = HisabSys.eEntryCaseMask.UpperCaseOnly
        Me.txtVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVAT.Location = New System.Drawing.Point(205, 426)
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.Size = New System.Drawing.Size(230, 29)
        Me.txtVAT.StatusBarText.StatusBarText = Nothing
        Me.txtVAT.TabIndex = 18
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(332, 322)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 24)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "State"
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
        Me.cboState.Location = New System.Drawing.Point(389, 318)
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(305, 30)
        Me.cboState.TabIndex = 15
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnOpenFile.Border.Color = System.Drawing.Color.DimGray
        Me.btnOpenFile.Border.ModeOn = True
        Me.btnOpenFile.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnOpenFile.FillColor.FillType = HisabSys.eFillType.None
        Me.btnOpenFile.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnOpenFile.ForeColor = System.Drawing.Color.White
        Me.btnOpenFile.ImageIndex = 0
        Me.btnOpenFile.IsClicked = False
        Me.btnOpenFile.Location = New System.Drawing.Point(655, 390)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(39, 27)
        Me.btnOpenFile.TabIndex = 43
        Me.btnOpenFile.Text = "..."
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'cmdDocuments
        '
        Me.cmdDocuments.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.cmdDocuments.Border.Color = System.Drawing.Color.DimGray
        Me.cmdDocuments.Border.ModeOn = True
        Me.cmdDocuments.FillColor.FillColor = System.Drawing.Color.Empty
        Me.cmdDocuments.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.cmdDocuments.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.cmdDocuments.FillColor.FillType = HisabSys.eFillType.None
        Me.cmdDocuments.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cmdDocuments.ForeColor = System.Drawing.Color.Black
        Me.cmdDocuments.ImageIndex = 0
        Me.cmdDocuments.IsClicked = False
        Me.cmdDocuments.Location = New System.Drawing.Point(89, 507)
        Me.cmdDocuments.Name = "cmdDocuments"
        Me.cmdDocuments.Size = New System.Drawing.Size(97, 33)
        Me.cmdDocuments.TabIndex = 44
        Me.cmdDocuments.Text = "Documents"
        Me.cmdDocuments.UseVisualStyleBackColor = True
        '
        'frmStudent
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
        Me.ClientSize = New System.Drawing.Size(700, 549)
        Me.Controls.Add(Me.cmdDocuments)
        Me.Controls.Add(Me.btnOpenFile)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtVAT)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtPIN)
        Me.Controls.Add(Me.txtDistance)
        Me.Controls.Add(Me.lblCustomerGroup)
        Me.Controls.Add(Me.cboUnderGroup)
        Me.Controls.Add(Me.lblRoute)
        Me.Controls.Add(Me.cboRoute)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtProprietor)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtSecurity)
        Me.Controls.Add(Me.txtRegNo)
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
        Me.Name = "frmStudent"
        Me.Opacity = 1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Student"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.TxtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtContact, 0)
        Me.Controls.SetChildIndex(Me.txtBank, 0)
        Me.Controls.SetChildIndex(Me.txtRegNo, 0)
        Me.Controls.SetChildIndex(Me.txtSecurity, 0)
        Me.Controls.SetChildIndex(Me.txtEmail, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.txtProprietor, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.cboRoute, 0)
        Me.Controls.SetChildIndex(Me.lblRoute, 0)
        Me.Controls.SetChildIndex(Me.cboUnderGroup, 0)
        Me.Controls.SetChildIndex(Me.lblCustomerGroup, 0)
        Me.Controls.SetChildIndex(Me.txtDistance, 0)
        Me.Controls.SetChildIndex(Me.txtPIN, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.txtVAT, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.cboState, 0)
        Me.Controls.SetChildIndex(Me.btnOpenFile, 0)
        Me.Controls.SetChildIndex(Me.cmdDocuments, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtProprietor As HisabSys.Controls.TxtBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtAddress As HisabSys.Controls.TxtBox
    Friend WithEvents txtNM As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBank As HisabSys.Controls.TxtBox
    Friend WithEvents txtRegNo As HisabSys.Controls.TxtBox
    Friend WithEvents txtContact As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtSecurity As HisabSys.Controls.TxtBox
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtEmail As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents lblRoute As HisabSys.Controls.LabelSp
    Friend WithEvents cboRoute As HisabSys.Controls.CboBox
    Friend WithEvents lblCustomerGroup As HisabSys.Controls.LabelSp
    Friend WithEvents cboUnderGroup As HisabSys.Controls.CboBox
    Friend WithEvents txtDistance As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPIN As HisabSys.Controls.TxtBox
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents txtVAT As HisabSys.Controls.TxtBox
    Friend WithEvents Label19 As HisabSys.Controls.LabelSp
    Friend WithEvents cboState As HisabSys.Controls.CboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnOpenFile As HisabSys.Controls.CButton
    Friend WithEvents cmdDocuments As HisabSys.Controls.CButton

End Class
End Namespace
