Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContacts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContacts))
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtDesignation = New HisabSys.Controls.TxtBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.TxtAddress = New HisabSys.Controls.TxtBox()
        Me.txtNM = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtOrganization = New HisabSys.Controls.TxtBox()
        Me.txtEmailOffice = New HisabSys.Controls.TxtBox()
        Me.txtMobile = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.txtNotes = New HisabSys.Controls.TxtBox()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.txtEmail = New HisabSys.Controls.TxtBox()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.txtMobileOffice = New HisabSys.Controls.TxtBoxNum()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.txtCity = New HisabSys.Controls.TxtBox()
        Me.Label16 = New HisabSys.Controls.LabelSp()
        Me.dtDOB = New HisabSys.Controls.TxtBoxDt()
        Me.txtDistance = New HisabSys.Controls.TxtBoxNum()
        Me.Label17 = New HisabSys.Controls.LabelSp()
        Me.txtPIN = New HisabSys.Controls.TxtBox()
        Me.Label18 = New HisabSys.Controls.LabelSp()
        Me.txtContactSource = New HisabSys.Controls.TxtBox()
        Me.Label19 = New HisabSys.Controls.LabelSp()
        Me.cboState = New HisabSys.Controls.CboBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(360, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 24)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Designation"
        '
        'txtDesignation
        '
        Me.txtDesignation.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDesignation.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDesignation.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtDesignation.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtDesignation.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesignation.Location = New System.Drawing.Point(484, 74)
        Me.txtDesignation.Name = "txtDesignation"
        Me.txtDesignation.Size = New System.Drawing.Size(210, 29)
        Me.txtDesignation.StatusBarText.StatusBarText = Nothing
        Me.txtDesignation.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 217)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(145, 24)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Address (Office)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Name"
        '
        'TxtAddress
        '
        Me.TxtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Location = New System.Drawing.Point(204, 213)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.Size = New System.Drawing.Size(490, 29)
        Me.TxtAddress.StatusBarText.StatusBarText = Nothing
        Me.TxtAddress.TabIndex = 8
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNM.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNM.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(204, 5)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(490, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 0
        Me.txtNM.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Ending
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
        Me.Panel1.Location = New System.Drawing.Point(88, 399)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 15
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
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.Label3.Location = New System.Drawing.Point(14, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 24)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Organization"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(465, 287)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(135, 24)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Distance in KM"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 149)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 24)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Email (Office)"
        '
        'txtOrganization
        '
        Me.txtOrganization.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtOrganization.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtOrganization.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtOrganization.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtOrganization.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrganization.Location = New System.Drawing.Point(204, 109)
        Me.txtOrganization.Name = "txtOrganization"
        Me.txtOrganization.Size = New System.Drawing.Size(490, 29)
        Me.txtOrganization.StatusBarText.StatusBarText = Nothing
        Me.txtOrganization.TabIndex = 5
        '
        'txtEmailOffice
        '
        Me.txtEmailOffice.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtEmailOffice.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtEmailOffice.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtEmailOffice.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtEmailOffice.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailOffice.Location = New System.Drawing.Point(204, 144)
        Me.txtEmailOffice.Name = "txtEmailOffice"
        Me.txtEmailOffice.Size = New System.Drawing.Size(489, 29)
        Me.txtEmailOffice.StatusBarText.StatusBarText = Nothing
        Me.txtEmailOffice.TabIndex = 6
        '
        'txtMobile
        '
        Me.txtMobile.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMobile.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtMobile.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtMobile.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtMobile.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobile.Location = New System.Drawing.Point(204, 74)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(146, 29)
        Me.txtMobile.StatusBarText.StatusBarText = Nothing
        Me.txtMobile.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(14, 77)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 24)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Contact No"
        '
        'txtNotes
        '
        Me.txtNotes.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNotes.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNotes.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNotes.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.Location = New System.Drawing.Point(204, 318)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(490, 29)
        Me.txtNotes.StatusBarText.StatusBarText = Nothing
        Me.txtNotes.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 323)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 24)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Notes"
        '
        'txtEmail
        '
        Me.txtEmail.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtEmail.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtEmail.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtEmail.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(397, 39)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(297, 29)
        Me.txtEmail.StatusBarText.StatusBarText = Nothing
        Me.txtEmail.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(329, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 24)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "E-mail"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(14, 183)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(132, 24)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Mobile (Office)"
        '
        'txtMobileOffice
        '
        Me.txtMobileOffice.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMobileOffice.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtMobileOffice.EntryNumber.AllowNegative = False
        Me.txtMobileOffice.EntryValidity.ShowErrorIcon = False
        Me.txtMobileOffice.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtMobileOffice.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtMobileOffice.Location = New System.Drawing.Point(204, 178)
        Me.txtMobileOffice.Name = "txtMobileOffice"
        Me.txtMobileOffice.NextKey = HisabSys.eNextByTab.Auto
        Me.txtMobileOffice.Size = New System.Drawing.Size(125, 29)
        Me.txtMobileOffice.StatusBarText.StatusBarText = Nothing
        Me.txtMobileOffice.TabIndex = 7
        Me.txtMobileOffice.VfpLike = True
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
        Me.RecNavigator1.Location = New System.Drawing.Point(210, 450)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 16
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(14, 252)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 24)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "City"
        '
        'txtCity
        '
        Me.txtCity.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCity.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtCity.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtCity.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtCity.EntryTimeCasing = HisabSys.eEntryCaseMask.ProperCaseSentence
        Me.txtCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(204, 249)
        Me.txtCity.MaxLength = 15
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(230, 29)
        Me.txtCity.StatusBarText.StatusBarText = Nothing
        Me.txtCity.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(14, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 24)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Date of Birth"
        '
        'dtDOB
        '
        Me.dtDOB.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtDOB.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.dtDOB.CenturyBySystem = False
        Me.dtDOB.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtDOB.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtDOB.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtDOB.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDOB.Location = New System.Drawing.Point(204, 39)
        Me.dtDOB.Name = "dtDOB"
        Me.dtDOB.RequiredValidity.ShowErrorIcon = False
        Me.dtDOB.Size = New System.Drawing.Size(98, 29)
        Me.dtDOB.StatusBarText.StatusBarText = Nothing
        Me.dtDOB.TabIndex = 1
        Me.dtDOB.Text = "__/__/__"
        Me.dtDOB.TextSelectFull = True
        Me.dtDOB.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.dtDOB.Value = "null"
        '
        'txtDistance
        '
        Me.txtDistance.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDistance.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtDistance.EntryNumber.AllowNegative = False
        Me.txtDistance.EntryValidity.ShowErrorIcon = False
        Me.txtDistance.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.txtDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDistance.Location = New System.Drawing.Point(604, 282)
        Me.txtDistance.Name = "txtDistance"
        Me.txtDistance.NextKey = HisabSys.eNextByTab.Auto
        Me.txtDistance.Size = New System.Drawing.Size(90, 29)
        Me.txtDistance.StatusBarText.StatusBarText = Nothing
        Me.txtDistance.TabIndex = 12
        Me.txtDistance.VfpLike = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(512, 250)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 24)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "PIN"
        '
        'txtPIN
        '
        Me.txtPIN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPIN.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtPIN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPIN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPIN.Location = New System.Drawing.Point(569, 247)
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.Size = New System.Drawing.Size(125, 29)
        Me.txtPIN.StatusBarText.StatusBarText = Nothing
        Me.txtPIN.TabIndex = 10
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(14, 358)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(139, 24)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "Contact Source"
        '
        'txtContactSource
        '
        Me.txtContactSource.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtContactSource.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtContactSource.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtContactSource.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtContactSource.EntryTimeCasing = HisabSys.eEntryCaseMask.ProperCaseSentence
        Me.txtContactSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContactSource.Location = New System.Drawing.Point(204, 353)
        Me.txtContactSource.Name = "txtContactSource"
        Me.txtContactSource.Size = New System.Drawing.Size(490, 29)
        Me.txtContactSource.StatusBarText.StatusBarText = Nothing
        Me.txtContactSource.TabIndex = 14
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(14, 288)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 24)
        Me.Label19.TabIndex = 28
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
        Me.cboState.Location = New System.Drawing.Point(204, 283)
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(231, 30)
        Me.cboState.TabIndex = 11
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmContacts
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
        Me.ClientSize = New System.Drawing.Size(700, 488)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtContactSource)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtPIN)
        Me.Controls.Add(Me.txtDistance)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.dtDOB)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.txtMobileOffice)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDesignation)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.txtEmailOffice)
        Me.Controls.Add(Me.txtOrganization)
        Me.Controls.Add(Me.txtMobile)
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
        Me.Name = "frmContacts"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contacts"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.TxtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtMobile, 0)
        Me.Controls.SetChildIndex(Me.txtOrganization, 0)
        Me.Controls.SetChildIndex(Me.txtEmailOffice, 0)
        Me.Controls.SetChildIndex(Me.txtNotes, 0)
        Me.Controls.SetChildIndex(Me.txtEmail, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.txtDesignation, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtMobileOffice, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.dtDOB, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.txtDistance, 0)
        Me.Controls.SetChildIndex(Me.txtPIN, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.txtContactSource, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.cboState, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtDesignation As HisabSys.Controls.TxtBox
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
    Friend WithEvents txtOrganization As HisabSys.Controls.TxtBox
    Friend WithEvents txtEmailOffice As HisabSys.Controls.TxtBox
    Friend WithEvents txtMobile As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNotes As HisabSys.Controls.TxtBox
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtEmail As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents txtMobileOffice As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCity As HisabSys.Controls.TxtBox
    Friend WithEvents Label16 As HisabSys.Controls.LabelSp
    Friend WithEvents dtDOB As HisabSys.Controls.TxtBoxDt
    Friend WithEvents txtDistance As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPIN As HisabSys.Controls.TxtBox
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents txtContactSource As HisabSys.Controls.TxtBox
    Friend WithEvents Label19 As HisabSys.Controls.LabelSp
    Friend WithEvents cboState As HisabSys.Controls.CboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
End Namespace
