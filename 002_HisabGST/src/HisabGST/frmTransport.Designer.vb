Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransport))
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtProprietor = New HisabSys.Controls.TxtBox()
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
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtAddress2 = New HisabSys.Controls.TxtBox()
        Me.txtRegNo = New HisabSys.Controls.TxtBox()
        Me.txtContact = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.txtRemarks = New HisabSys.Controls.TxtBox()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.txtGSTN = New HisabSys.Controls.TxtBox()
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.dtGSTNdt = New HisabSys.Controls.TxtBoxDt()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtCity = New HisabSys.Controls.TxtBox()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.txtPIN = New HisabSys.Controls.TxtBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.cboState = New HisabSys.Controls.CboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(190, 24)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Proprietor / Salesman"
        '
        'txtProprietor
        '
        Me.txtProprietor.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtProprietor.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtProprietor.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtProprietor.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtProprietor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProprietor.Location = New System.Drawing.Point(206, 39)
        Me.txtProprietor.Name = "txtProprietor"
        Me.txtProprietor.NextKey = HisabSys.eNextByTab.Auto
        Me.txtProprietor.Size = New System.Drawing.Size(214, 29)
        Me.txtProprietor.StatusBarText.StatusBarText = Nothing
        Me.txtProprietor.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Name"
        '
        'TxtAddress
        '
        Me.TxtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAddress.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.TxtAddress.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.TxtAddress.EntryTimeCasing = HisabSys.eEntryCaseMask.Normal
        Me.TxtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Location = New System.Drawing.Point(206, 74)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtAddress.Size = New System.Drawing.Size(490, 29)
        Me.TxtAddress.StatusBarText.StatusBarText = Nothing
        Me.TxtAddress.TabIndex = 3
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNM.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtNM.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(206, 5)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(490, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 0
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
        Me.Panel1.Location = New System.Drawing.Point(87, 334)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 12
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
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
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
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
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
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 0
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
        Me.btnPrint.TabIndex = 5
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
        Me.btnFind.TabIndex = 4
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 24)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "State"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(129, 24)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Transporter ID"
        '
        'txtAddress2
        '
        Me.txtAddress2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAddress2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAddress2.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtAddress2.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress2.Location = New System.Drawing.Point(206, 109)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(490, 29)
        Me.txtAddress2.StatusBarText.StatusBarText = Nothing
        Me.txtAddress2.TabIndex = 4
        '
        'txtRegNo
        '
        Me.txtRegNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRegNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtRegNo.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtRegNo.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtRegNo.EntryTimeCasing = HisabSys.eEntryCaseMask.Normal
        Me.txtRegNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegNo.Location = New System.Drawing.Point(206, 251)
        Me.txtRegNo.Name = "txtRegNo"
        Me.txtRegNo.Size = New System.Drawing.Size(490, 29)
        Me.txtRegNo.StatusBarText.StatusBarText = Nothing
        Me.txtRegNo.TabIndex = 10
        '
        'txtContact
        '
        Me.txtContact.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtContact.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtContact.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtContact.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(562, 39)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(134, 29)
        Me.txtContact.StatusBarText.StatusBarText = Nothing
        Me.txtContact.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(426, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 24)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Contact No"
        '
        'txtRemarks
        '
        Me.txtRemarks.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRemarks.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtRemarks.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtRemarks.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtRemarks.EntryTimeCasing = HisabSys.eEntryCaseMask.Normal
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(206, 287)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(490, 29)
        Me.txtRemarks.StatusBarText.StatusBarText = Nothing
        Me.txtRemarks.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 292)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 24)
        Me.Label11.TabIndex = 25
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
        Me.RecNavigator1.Location = New System.Drawing.Point(209, 375)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 13
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(8, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 24)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "GSTN"
        '
        'txtGSTN
        '
        Me.txtGSTN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtGSTN.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtGSTN.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtGSTN.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtGSTN.EntryTimeCasing = HisabSys.eEntryCaseMask.Normal
        Me.txtGSTN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGSTN.Location = New System.Drawing.Point(206, 214)
        Me.txtGSTN.MaxLength = 15
        Me.txtGSTN.Name = "txtGSTN"
        Me.txtGSTN.Size = New System.Drawing.Size(214, 29)
        Me.txtGSTN.StatusBarText.StatusBarText = Nothing
        Me.txtGSTN.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(446, 214)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 24)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "GSTN Date"
        '
        'dtGSTNdt
        '
        Me.dtGSTNdt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtGSTNdt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtGSTNdt.CenturyBySystem = False
        Me.dtGSTNdt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtGSTNdt.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.dtGSTNdt.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.dtGSTNdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtGSTNdt.Location = New System.Drawing.Point(562, 211)
        Me.dtGSTNdt.Name = "dtGSTNdt"
        Me.dtGSTNdt.RequiredValidity.ShowErrorIcon = False
        Me.dtGSTNdt.Size = New System.Drawing.Size(98, 29)
        Me.dtGSTNdt.StatusBarText.StatusBarText = Nothing
        Me.dtGSTNdt.TabIndex = 9
        Me.dtGSTNdt.Text = "__/__/__"
        Me.dtGSTNdt.TextSelectFull = True
        Me.dtGSTNdt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        Me.dtGSTNdt.Value = "null"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 24)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "City"
        '
        'txtCity
        '
        Me.txtCity.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCity.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtCity.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtCity.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(206, 144)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(214, 29)
        Me.txtCity.StatusBarText.StatusBarText = Nothing
        Me.txtCity.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(446, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 24)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Pin Code"
        '
        'txtPIN
        '
        Me.txtPIN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPIN.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtPIN.EntryRange.DateMax = New Date(CType(0UL, Long))
        Me.txtPIN.EntryRange.DateMin = New Date(CType(0UL, Long))
        Me.txtPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPIN.Location = New System.Drawing.Point(562, 144)
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.Size = New System.Drawing.Size(134, 29)
        Me.txtPIN.StatusBarText.StatusBarText = Nothing
        Me.txtPIN.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 24)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Address2"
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
        Me.cboState.Location = New System.Drawing.Point(206, 178)
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(215, 30)
        Me.cboState.TabIndex = 7
        '
        'frmTransport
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
        Me.ClientSize = New System.Drawing.Size(700, 419)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPIN)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.dtGSTNdt)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtGSTN)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtProprietor)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.txtRegNo)
        Me.Controls.Add(Me.txtAddress2)
        Me.Controls.Add(Me.txtContact)
        Me.Controls.Add(Me.TxtAddress)
        Me.Controls.Add(Me.txtNM)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.FillColor.FillType = HisabSys.eFillType.Solid
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTransport"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transporter"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.TxtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtContact, 0)
        Me.Controls.SetChildIndex(Me.txtAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtRegNo, 0)
        Me.Controls.SetChildIndex(Me.txtRemarks, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.txtProprietor, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtGSTN, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.dtGSTNdt, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.txtPIN, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cboState, 0)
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
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtAddress2 As HisabSys.Controls.TxtBox
    Friend WithEvents txtRegNo As HisabSys.Controls.TxtBox
    Friend WithEvents txtContact As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGSTN As HisabSys.Controls.TxtBox
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents dtGSTNdt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCity As HisabSys.Controls.TxtBox
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPIN As HisabSys.Controls.TxtBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents cboState As HisabSys.Controls.CboBox
End Class
End Namespace
