Namespace HisabGST
Partial Class frmDischarge
    Inherits HisabSys.oFormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDischarge))
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtCertificateNo = New HisabSys.Controls.TxtBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.TxtAddress = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtRegNo = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.lblDoctor = New HisabSys.Controls.LabelSp()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.cboPatient = New HisabSys.Controls.CboBox()
        Me.txtAge = New HisabSys.Controls.TxtBox()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.txtBedNo = New HisabSys.Controls.TxtBox()
        Me.Label17 = New HisabSys.Controls.LabelSp()
        Me.cboDr = New HisabSys.Controls.CboBox()
        Me.cboSex = New HisabSys.Controls.CboBox()
        Me.TxtBoxDt1 = New HisabSys.Controls.TxtBoxDt()
        Me.TxtBoxDt2 = New HisabSys.Controls.TxtBoxDt()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.LabelSp2 = New HisabSys.Controls.LabelSp()
        Me.TxtDiognosis = New HisabSys.Controls.TxtBox()
        Me.LabelSp3 = New HisabSys.Controls.LabelSp()
        Me.LabelSp4 = New HisabSys.Controls.LabelSp()
        Me.TxtBoxDt3 = New HisabSys.Controls.TxtBoxDt()
        Me.LabelSp5 = New HisabSys.Controls.LabelSp()
        Me.TxtOperation = New HisabSys.Controls.TxtBox()
        Me.LabelSp6 = New HisabSys.Controls.LabelSp()
        Me.TxtCourse = New HisabSys.Controls.TxtBox()
        Me.LabelSp7 = New HisabSys.Controls.LabelSp()
        Me.TxtRestFor = New HisabSys.Controls.TxtBox()
        Me.LabelSp8 = New HisabSys.Controls.LabelSp()
        Me.LabelSp9 = New HisabSys.Controls.LabelSp()
        Me.LabelSp10 = New HisabSys.Controls.LabelSp()
        Me.TxtMedi1 = New HisabSys.Controls.TxtBox()
        Me.TxtDose1 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi1 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi2 = New HisabSys.Controls.TxtBox()
        Me.TxtDose2 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi2 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi3 = New HisabSys.Controls.TxtBox()
        Me.TxtDose3 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi3 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi6 = New HisabSys.Controls.TxtBox()
        Me.TxtDose6 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi6 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi5 = New HisabSys.Controls.TxtBox()
        Me.TxtDose5 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi5 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi4 = New HisabSys.Controls.TxtBox()
        Me.TxtDose4 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi4 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi8 = New HisabSys.Controls.TxtBox()
        Me.TxtDose8 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi8 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi7 = New HisabSys.Controls.TxtBox()
        Me.TxtDose7 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi7 = New HisabSys.Controls.TxtBox()
        Me.LabelSp13 = New HisabSys.Controls.LabelSp()
        Me.TxtDays1 = New HisabSys.Controls.TxtBox()
        Me.TxtDays2 = New HisabSys.Controls.TxtBox()
        Me.TxtDays3 = New HisabSys.Controls.TxtBox()
        Me.TxtDays4 = New HisabSys.Controls.TxtBox()
        Me.TxtDays5 = New HisabSys.Controls.TxtBox()
        Me.TxtDays6 = New HisabSys.Controls.TxtBox()
        Me.TxtDays7 = New HisabSys.Controls.TxtBox()
        Me.TxtDays8 = New HisabSys.Controls.TxtBox()
        Me.cboTreatment = New HisabSys.Controls.CboBox()
        Me.TxtDays9 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi9 = New HisabSys.Controls.TxtBox()
        Me.TxtDose9 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi9 = New HisabSys.Controls.TxtBox()
        Me.TxtDays10 = New HisabSys.Controls.TxtBox()
        Me.TxtAdmi10 = New HisabSys.Controls.TxtBox()
        Me.TxtDose10 = New HisabSys.Controls.TxtBox()
        Me.TxtMedi10 = New HisabSys.Controls.TxtBox()
        Me.LabelSp11 = New HisabSys.Controls.LabelSp()
        Me.cboReview = New HisabSys.Controls.CboBox()
        Me.cboWeeks = New HisabSys.Controls.CboBox()
        Me.LabelSp12 = New HisabSys.Controls.LabelSp()
        Me.LabelSp14 = New HisabSys.Controls.LabelSp()
        Me.cboDiet = New HisabSys.Controls.CboBox()
        Me.LabelSp15 = New HisabSys.Controls.LabelSp()
        Me.TxtAdvice = New HisabSys.Controls.TxtBox()
        Me.TxtLiqu = New HisabSys.Controls.TxtBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 20)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Certificate No"
        '
        'txtCertificateNo
        '
        Me.txtCertificateNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCertificateNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtCertificateNo.EntryRange.DateMax = New Date(0L)
        Me.txtCertificateNo.EntryRange.DateMin = New Date(0L)
        Me.txtCertificateNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCertificateNo.Location = New System.Drawing.Point(188, 94)
        Me.txtCertificateNo.Name = "txtCertificateNo"
        Me.txtCertificateNo.Size = New System.Drawing.Size(192, 26)
        Me.txtCertificateNo.StatusBarText.StatusBarText = Nothing
        Me.txtCertificateNo.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 20)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 20)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "Patient Name"
        '
        'TxtAddress
        '
        Me.TxtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAddress.EntryRange.DateMax = New Date(0L)
        Me.TxtAddress.EntryRange.DateMin = New Date(0L)
        Me.TxtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Location = New System.Drawing.Point(187, 35)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtAddress.Size = New System.Drawing.Size(788, 26)
        Me.TxtAddress.StatusBarText.StatusBarText = Nothing
        Me.TxtAddress.TabIndex = 3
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
        Me.Panel1.Location = New System.Drawing.Point(378, 627)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 61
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
        Me.btnPrint.TabIndex = 2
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(388, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(159, 20)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Date Of Admission"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(674, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(134, 20)
        Me.Label7.TabIndex = 69
        Me.Label7.Text = "Registration No"
        '
        'txtRegNo
        '
        Me.txtRegNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRegNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtRegNo.EntryRange.DateMax = New Date(0L)
        Me.txtRegNo.EntryRange.DateMin = New Date(0L)
        Me.txtRegNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegNo.Location = New System.Drawing.Point(814, 64)
        Me.txtRegNo.Name = "txtRegNo"
        Me.txtRegNo.Size = New System.Drawing.Size(162, 26)
        Me.txtRegNo.StatusBarText.StatusBarText = Nothing
        Me.txtRegNo.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(775, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 20)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "Sex"
        '
        'lblDoctor
        '
        Me.lblDoctor.AutoSize = True
        Me.lblDoctor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDoctor.ForeColor = System.Drawing.Color.DarkRed
        Me.lblDoctor.Location = New System.Drawing.Point(13, 70)
        Me.lblDoctor.Name = "lblDoctor"
        Me.lblDoctor.Size = New System.Drawing.Size(114, 20)
        Me.lblDoctor.TabIndex = 67
        Me.lblDoctor.Text = "Doctor Name"
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.cboPatient
        Me.oAEM1.FocusForEdit = Me.txtAge
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'cboPatient
        '
        Me.cboPatient.DataFillProperty.Sql = Nothing
        Me.cboPatient.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPatient.EntryValidity.Required = True
        Me.cboPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPatient.IsChangedByDesigner = True
        Me.cboPatient.Location = New System.Drawing.Point(187, 6)
        Me.cboPatient.Name = "cboPatient"
        Me.cboPatient.Size = New System.Drawing.Size(436, 27)
        Me.cboPatient.TabIndex = 0
        '
        'txtAge
        '
        Me.txtAge.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtAge.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtAge.EntryRange.DateMax = New Date(0L)
        Me.txtAge.EntryRange.DateMin = New Date(0L)
        Me.txtAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAge.Location = New System.Drawing.Point(683, 5)
        Me.txtAge.Name = "txtAge"
        Me.txtAge.Size = New System.Drawing.Size(77, 26)
        Me.txtAge.StatusBarText.StatusBarText = Nothing
        Me.txtAge.TabIndex = 1
        Me.txtAge.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(42, 630)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 62
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(491, 67)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 20)
        Me.Label15.TabIndex = 68
        Me.Label15.Text = "Bed No"
        '
        'txtBedNo
        '
        Me.txtBedNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtBedNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtBedNo.EntryRange.DateMax = New Date(0L)
        Me.txtBedNo.EntryRange.DateMin = New Date(0L)
        Me.txtBedNo.EntryTimeCasing = HisabSys.eEntryCaseMask.UpperCaseOnly
        Me.txtBedNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBedNo.Location = New System.Drawing.Point(571, 64)
        Me.txtBedNo.MaxLength = 15
        Me.txtBedNo.Name = "txtBedNo"
        Me.txtBedNo.Size = New System.Drawing.Size(91, 26)
        Me.txtBedNo.StatusBarText.StatusBarText = Nothing
        Me.txtBedNo.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(633, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 20)
        Me.Label17.TabIndex = 64
        Me.Label17.Text = "Age"
        '
        'cboDr
        '
        Me.cboDr.DataFillProperty.Sql = Nothing
        Me.cboDr.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDr.EntryValidity.Required = True
        Me.cboDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDr.IntegralHeight = False
        Me.cboDr.IsChangedByDesigner = True
        Me.cboDr.Location = New System.Drawing.Point(187, 64)
        Me.cboDr.Name = "cboDr"
        Me.cboDr.Size = New System.Drawing.Size(290, 27)
        Me.cboDr.TabIndex = 4
        '
        'cboSex
        '
        Me.cboSex.DataFillProperty.Sql = Nothing
        Me.cboSex.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSex.EntryValidity.Required = True
        Me.cboSex.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSex.IsChangedByDesigner = True
        Me.cboSex.Location = New System.Drawing.Point(824, 4)
        Me.cboSex.Name = "cboSex"
        Me.cboSex.Size = New System.Drawing.Size(151, 27)
        Me.cboSex.TabIndex = 2
        '
        'TxtBoxDt1
        '
        Me.TxtBoxDt1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxDt1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtBoxDt1.CenturyBySystem = False
        Me.TxtBoxDt1.CenturyOn = True
        Me.TxtBoxDt1.DefaultValue = New Date(2020, 1, 4, 0, 0, 0, 0)
        Me.TxtBoxDt1.EntryRange.DateMax = New Date(0L)
        Me.TxtBoxDt1.EntryRange.DateMin = New Date(0L)
        Me.TxtBoxDt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBoxDt1.IsChangedByDesigner = True
        Me.TxtBoxDt1.Location = New System.Drawing.Point(551, 92)
        Me.TxtBoxDt1.Name = "TxtBoxDt1"
        Me.TxtBoxDt1.RequiredValidity.ShowErrorIcon = False
        Me.TxtBoxDt1.Size = New System.Drawing.Size(125, 26)
        Me.TxtBoxDt1.TabIndex = 8
        Me.TxtBoxDt1.Text = "__/__/____"
        Me.TxtBoxDt1.Value = "null"
        '
        'TxtBoxDt2
        '
        Me.TxtBoxDt2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxDt2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtBoxDt2.CenturyBySystem = False
        Me.TxtBoxDt2.CenturyOn = True
        Me.TxtBoxDt2.DefaultValue = New Date(2020, 1, 4, 0, 0, 0, 0)
        Me.TxtBoxDt2.EntryRange.DateMax = New Date(0L)
        Me.TxtBoxDt2.EntryRange.DateMin = New Date(0L)
        Me.TxtBoxDt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBoxDt2.IsChangedByDesigner = True
        Me.TxtBoxDt2.Location = New System.Drawing.Point(857, 92)
        Me.TxtBoxDt2.Name = "TxtBoxDt2"
        Me.TxtBoxDt2.RequiredValidity.ShowErrorIcon = False
        Me.TxtBoxDt2.Size = New System.Drawing.Size(118, 26)
        Me.TxtBoxDt2.TabIndex = 9
        Me.TxtBoxDt2.Text = "__/__/____"
        Me.TxtBoxDt2.Value = "null"
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(692, 95)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(158, 20)
        Me.LabelSp1.TabIndex = 72
        Me.LabelSp1.Text = "Date Of Discharge"
        '
        'LabelSp2
        '
        Me.LabelSp2.AutoSize = True
        Me.LabelSp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp2.Location = New System.Drawing.Point(13, 123)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(132, 20)
        Me.LabelSp2.TabIndex = 73
        Me.LabelSp2.Text = "Final Diagnosis"
        '
        'TxtDiognosis
        '
        Me.TxtDiognosis.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDiognosis.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDiognosis.EntryRange.DateMax = New Date(0L)
        Me.TxtDiognosis.EntryRange.DateMin = New Date(0L)
        Me.TxtDiognosis.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiognosis.Location = New System.Drawing.Point(188, 122)
        Me.TxtDiognosis.Name = "TxtDiognosis"
        Me.TxtDiognosis.Size = New System.Drawing.Size(786, 26)
        Me.TxtDiognosis.TabIndex = 10
        '
        'LabelSp3
        '
        Me.LabelSp3.AutoSize = True
        Me.LabelSp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp3.Location = New System.Drawing.Point(513, 156)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(135, 20)
        Me.LabelSp3.TabIndex = 75
        Me.LabelSp3.Text = "Treatment Date"
        '
        'LabelSp4
        '
        Me.LabelSp4.AutoSize = True
        Me.LabelSp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp4.Location = New System.Drawing.Point(13, 153)
        Me.LabelSp4.Name = "LabelSp4"
        Me.LabelSp4.Size = New System.Drawing.Size(91, 20)
        Me.LabelSp4.TabIndex = 74
        Me.LabelSp4.Text = "Treatment"
        '
        'TxtBoxDt3
        '
        Me.TxtBoxDt3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxDt3.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtBoxDt3.CenturyBySystem = False
        Me.TxtBoxDt3.CenturyOn = True
        Me.TxtBoxDt3.DefaultValue = New Date(2020, 1, 4, 0, 0, 0, 0)
        Me.TxtBoxDt3.EntryRange.DateMax = New Date(0L)
        Me.TxtBoxDt3.EntryRange.DateMin = New Date(0L)
        Me.TxtBoxDt3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBoxDt3.IsChangedByDesigner = True
        Me.TxtBoxDt3.Location = New System.Drawing.Point(653, 151)
        Me.TxtBoxDt3.Name = "TxtBoxDt3"
        Me.TxtBoxDt3.RequiredValidity.ShowErrorIcon = False
        Me.TxtBoxDt3.Size = New System.Drawing.Size(115, 26)
        Me.TxtBoxDt3.TabIndex = 12
        Me.TxtBoxDt3.Text = "__/__/____"
        Me.TxtBoxDt3.Value = "null"
        '
        'LabelSp5
        '
        Me.LabelSp5.AutoSize = True
        Me.LabelSp5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp5.Location = New System.Drawing.Point(14, 180)
        Me.LabelSp5.Name = "LabelSp5"
        Me.LabelSp5.Size = New System.Drawing.Size(88, 20)
        Me.LabelSp5.TabIndex = 77
        Me.LabelSp5.Text = "Operation"
        '
        'TxtOperation
        '
        Me.TxtOperation.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtOperation.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtOperation.EntryRange.DateMax = New Date(0L)
        Me.TxtOperation.EntryRange.DateMin = New Date(0L)
        Me.TxtOperation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOperation.Location = New System.Drawing.Point(188, 180)
        Me.TxtOperation.Name = "TxtOperation"
        Me.TxtOperation.Size = New System.Drawing.Size(787, 26)
        Me.TxtOperation.TabIndex = 14
        '
        'LabelSp6
        '
        Me.LabelSp6.AutoSize = True
        Me.LabelSp6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp6.Location = New System.Drawing.Point(14, 211)
        Me.LabelSp6.Name = "LabelSp6"
        Me.LabelSp6.Size = New System.Drawing.Size(158, 20)
        Me.LabelSp6.TabIndex = 78
        Me.LabelSp6.Text = "Course In Hospital"
        '
        'TxtCourse
        '
        Me.TxtCourse.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtCourse.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtCourse.EntryRange.DateMax = New Date(0L)
        Me.TxtCourse.EntryRange.DateMin = New Date(0L)
        Me.TxtCourse.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCourse.Location = New System.Drawing.Point(188, 209)
        Me.TxtCourse.Multiline = True
        Me.TxtCourse.Name = "TxtCourse"
        Me.TxtCourse.NextKey = HisabSys.eNextByTab.Auto
        Me.TxtCourse.Size = New System.Drawing.Size(788, 39)
        Me.TxtCourse.TabIndex = 15
        '
        'LabelSp7
        '
        Me.LabelSp7.AutoSize = True
        Me.LabelSp7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp7.Location = New System.Drawing.Point(787, 156)
        Me.LabelSp7.Name = "LabelSp7"
        Me.LabelSp7.Size = New System.Drawing.Size(79, 20)
        Me.LabelSp7.TabIndex = 76
        Me.LabelSp7.Text = "Rest For"
        '
        'TxtRestFor
        '
        Me.TxtRestFor.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtRestFor.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtRestFor.EntryRange.DateMax = New Date(0L)
        Me.TxtRestFor.EntryRange.DateMin = New Date(0L)
        Me.TxtRestFor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRestFor.Location = New System.Drawing.Point(870, 151)
        Me.TxtRestFor.Name = "TxtRestFor"
        Me.TxtRestFor.Size = New System.Drawing.Size(105, 26)
        Me.TxtRestFor.StatusBarText.StatusBarText = Nothing
        Me.TxtRestFor.TabIndex = 13
        '
        'LabelSp8
        '
        Me.LabelSp8.AutoSize = True
        Me.LabelSp8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp8.Location = New System.Drawing.Point(223, 313)
        Me.LabelSp8.Name = "LabelSp8"
        Me.LabelSp8.Size = New System.Drawing.Size(80, 20)
        Me.LabelSp8.TabIndex = 83
        Me.LabelSp8.Text = "Medicine"
        '
        'LabelSp9
        '
        Me.LabelSp9.AutoSize = True
        Me.LabelSp9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp9.Location = New System.Drawing.Point(479, 313)
        Me.LabelSp9.Name = "LabelSp9"
        Me.LabelSp9.Size = New System.Drawing.Size(51, 20)
        Me.LabelSp9.TabIndex = 84
        Me.LabelSp9.Text = "Dose"
        '
        'LabelSp10
        '
        Me.LabelSp10.AutoSize = True
        Me.LabelSp10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp10.Location = New System.Drawing.Point(663, 313)
        Me.LabelSp10.Name = "LabelSp10"
        Me.LabelSp10.Size = New System.Drawing.Size(124, 20)
        Me.LabelSp10.TabIndex = 85
        Me.LabelSp10.Text = "Administration"
        '
        'TxtMedi1
        '
        Me.TxtMedi1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi1.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi1.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi1.Location = New System.Drawing.Point(19, 335)
        Me.TxtMedi1.Name = "TxtMedi1"
        Me.TxtMedi1.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi1.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi1.TabIndex = 21
        '
        'TxtDose1
        '
        Me.TxtDose1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose1.EntryRange.DateMax = New Date(0L)
        Me.TxtDose1.EntryRange.DateMin = New Date(0L)
        Me.TxtDose1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose1.Location = New System.Drawing.Point(421, 335)
        Me.TxtDose1.Name = "TxtDose1"
        Me.TxtDose1.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose1.StatusBarText.StatusBarText = Nothing
        Me.TxtDose1.TabIndex = 22
        '
        'TxtAdmi1
        '
        Me.TxtAdmi1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi1.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi1.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi1.Location = New System.Drawing.Point(609, 336)
        Me.TxtAdmi1.Name = "TxtAdmi1"
        Me.TxtAdmi1.Size = New System.Drawing.Size(290, 26)
        Me.TxtAdmi1.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi1.TabIndex = 23
        '
        'TxtAdmi2
        '
        Me.TxtAdmi2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi2.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi2.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi2.Location = New System.Drawing.Point(609, 366)
        Me.TxtAdmi2.Name = "TxtAdmi2"
        Me.TxtAdmi2.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi2.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi2.TabIndex = 27
        '
        'TxtDose2
        '
        Me.TxtDose2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose2.EntryRange.DateMax = New Date(0L)
        Me.TxtDose2.EntryRange.DateMin = New Date(0L)
        Me.TxtDose2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose2.Location = New System.Drawing.Point(421, 364)
        Me.TxtDose2.Name = "TxtDose2"
        Me.TxtDose2.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose2.StatusBarText.StatusBarText = Nothing
        Me.TxtDose2.TabIndex = 26
        '
        'TxtMedi2
        '
        Me.TxtMedi2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi2.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi2.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi2.Location = New System.Drawing.Point(19, 364)
        Me.TxtMedi2.Name = "TxtMedi2"
        Me.TxtMedi2.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi2.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi2.TabIndex = 25
        '
        'TxtAdmi3
        '
        Me.TxtAdmi3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi3.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi3.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi3.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi3.Location = New System.Drawing.Point(609, 395)
        Me.TxtAdmi3.Name = "TxtAdmi3"
        Me.TxtAdmi3.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi3.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi3.TabIndex = 31
        '
        'TxtDose3
        '
        Me.TxtDose3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose3.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose3.EntryRange.DateMax = New Date(0L)
        Me.TxtDose3.EntryRange.DateMin = New Date(0L)
        Me.TxtDose3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose3.Location = New System.Drawing.Point(421, 393)
        Me.TxtDose3.Name = "TxtDose3"
        Me.TxtDose3.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose3.StatusBarText.StatusBarText = Nothing
        Me.TxtDose3.TabIndex = 30
        '
        'TxtMedi3
        '
        Me.TxtMedi3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi3.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi3.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi3.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi3.Location = New System.Drawing.Point(19, 393)
        Me.TxtMedi3.Name = "TxtMedi3"
        Me.TxtMedi3.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi3.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi3.TabIndex = 29
        '
        'TxtAdmi6
        '
        Me.TxtAdmi6.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi6.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi6.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi6.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi6.Location = New System.Drawing.Point(609, 480)
        Me.TxtAdmi6.Name = "TxtAdmi6"
        Me.TxtAdmi6.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi6.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi6.TabIndex = 43
        '
        'TxtDose6
        '
        Me.TxtDose6.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose6.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose6.EntryRange.DateMax = New Date(0L)
        Me.TxtDose6.EntryRange.DateMin = New Date(0L)
        Me.TxtDose6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose6.Location = New System.Drawing.Point(421, 478)
        Me.TxtDose6.Name = "TxtDose6"
        Me.TxtDose6.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose6.StatusBarText.StatusBarText = Nothing
        Me.TxtDose6.TabIndex = 42
        '
        'TxtMedi6
        '
        Me.TxtMedi6.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi6.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi6.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi6.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi6.Location = New System.Drawing.Point(19, 478)
        Me.TxtMedi6.Name = "TxtMedi6"
        Me.TxtMedi6.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi6.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi6.TabIndex = 41
        '
        'TxtAdmi5
        '
        Me.TxtAdmi5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi5.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi5.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi5.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi5.Location = New System.Drawing.Point(609, 453)
        Me.TxtAdmi5.Name = "TxtAdmi5"
        Me.TxtAdmi5.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi5.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi5.TabIndex = 39
        '
        'TxtDose5
        '
        Me.TxtDose5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose5.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose5.EntryRange.DateMax = New Date(0L)
        Me.TxtDose5.EntryRange.DateMin = New Date(0L)
        Me.TxtDose5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose5.Location = New System.Drawing.Point(421, 451)
        Me.TxtDose5.Name = "TxtDose5"
        Me.TxtDose5.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose5.StatusBarText.StatusBarText = Nothing
        Me.TxtDose5.TabIndex = 38
        '
        'TxtMedi5
        '
        Me.TxtMedi5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi5.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi5.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi5.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi5.Location = New System.Drawing.Point(19, 451)
        Me.TxtMedi5.Name = "TxtMedi5"
        Me.TxtMedi5.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi5.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi5.TabIndex = 37
        '
        'TxtAdmi4
        '
        Me.TxtAdmi4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi4.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi4.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi4.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi4.Location = New System.Drawing.Point(610, 424)
        Me.TxtAdmi4.Name = "TxtAdmi4"
        Me.TxtAdmi4.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi4.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi4.TabIndex = 35
        '
        'TxtDose4
        '
        Me.TxtDose4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose4.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose4.EntryRange.DateMax = New Date(0L)
        Me.TxtDose4.EntryRange.DateMin = New Date(0L)
        Me.TxtDose4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose4.Location = New System.Drawing.Point(422, 422)
        Me.TxtDose4.Name = "TxtDose4"
        Me.TxtDose4.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose4.StatusBarText.StatusBarText = Nothing
        Me.TxtDose4.TabIndex = 34
        '
        'TxtMedi4
        '
        Me.TxtMedi4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi4.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi4.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi4.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi4.Location = New System.Drawing.Point(19, 422)
        Me.TxtMedi4.Name = "TxtMedi4"
        Me.TxtMedi4.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi4.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi4.TabIndex = 33
        '
        'TxtAdmi8
        '
        Me.TxtAdmi8.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi8.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi8.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi8.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi8.Location = New System.Drawing.Point(610, 538)
        Me.TxtAdmi8.Name = "TxtAdmi8"
        Me.TxtAdmi8.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi8.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi8.TabIndex = 51
        '
        'TxtDose8
        '
        Me.TxtDose8.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose8.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose8.EntryRange.DateMax = New Date(0L)
        Me.TxtDose8.EntryRange.DateMin = New Date(0L)
        Me.TxtDose8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose8.Location = New System.Drawing.Point(421, 537)
        Me.TxtDose8.Name = "TxtDose8"
        Me.TxtDose8.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose8.StatusBarText.StatusBarText = Nothing
        Me.TxtDose8.TabIndex = 50
        '
        'TxtMedi8
        '
        Me.TxtMedi8.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi8.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi8.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi8.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi8.Location = New System.Drawing.Point(19, 537)
        Me.TxtMedi8.Name = "TxtMedi8"
        Me.TxtMedi8.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi8.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi8.TabIndex = 49
        '
        'TxtAdmi7
        '
        Me.TxtAdmi7.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi7.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi7.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi7.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi7.Location = New System.Drawing.Point(609, 510)
        Me.TxtAdmi7.Name = "TxtAdmi7"
        Me.TxtAdmi7.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi7.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi7.TabIndex = 47
        '
        'TxtDose7
        '
        Me.TxtDose7.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose7.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose7.EntryRange.DateMax = New Date(0L)
        Me.TxtDose7.EntryRange.DateMin = New Date(0L)
        Me.TxtDose7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose7.Location = New System.Drawing.Point(421, 508)
        Me.TxtDose7.Name = "TxtDose7"
        Me.TxtDose7.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose7.StatusBarText.StatusBarText = Nothing
        Me.TxtDose7.TabIndex = 46
        '
        'TxtMedi7
        '
        Me.TxtMedi7.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi7.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi7.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi7.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi7.Location = New System.Drawing.Point(19, 508)
        Me.TxtMedi7.Name = "TxtMedi7"
        Me.TxtMedi7.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi7.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi7.TabIndex = 45
        '
        'LabelSp13
        '
        Me.LabelSp13.AutoSize = True
        Me.LabelSp13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp13.Location = New System.Drawing.Point(913, 311)
        Me.LabelSp13.Name = "LabelSp13"
        Me.LabelSp13.Size = New System.Drawing.Size(49, 20)
        Me.LabelSp13.TabIndex = 86
        Me.LabelSp13.Text = "Days"
        '
        'TxtDays1
        '
        Me.TxtDays1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays1.EntryRange.DateMax = New Date(0L)
        Me.TxtDays1.EntryRange.DateMin = New Date(0L)
        Me.TxtDays1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays1.Location = New System.Drawing.Point(909, 335)
        Me.TxtDays1.Name = "TxtDays1"
        Me.TxtDays1.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays1.StatusBarText.StatusBarText = Nothing
        Me.TxtDays1.TabIndex = 24
        '
        'TxtDays2
        '
        Me.TxtDays2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays2.EntryRange.DateMax = New Date(0L)
        Me.TxtDays2.EntryRange.DateMin = New Date(0L)
        Me.TxtDays2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays2.Location = New System.Drawing.Point(909, 364)
        Me.TxtDays2.Name = "TxtDays2"
        Me.TxtDays2.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays2.StatusBarText.StatusBarText = Nothing
        Me.TxtDays2.TabIndex = 28
        '
        'TxtDays3
        '
        Me.TxtDays3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays3.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays3.EntryRange.DateMax = New Date(0L)
        Me.TxtDays3.EntryRange.DateMin = New Date(0L)
        Me.TxtDays3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays3.Location = New System.Drawing.Point(910, 394)
        Me.TxtDays3.Name = "TxtDays3"
        Me.TxtDays3.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays3.StatusBarText.StatusBarText = Nothing
        Me.TxtDays3.TabIndex = 32
        '
        'TxtDays4
        '
        Me.TxtDays4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays4.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays4.EntryRange.DateMax = New Date(0L)
        Me.TxtDays4.EntryRange.DateMin = New Date(0L)
        Me.TxtDays4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays4.Location = New System.Drawing.Point(910, 423)
        Me.TxtDays4.Name = "TxtDays4"
        Me.TxtDays4.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays4.StatusBarText.StatusBarText = Nothing
        Me.TxtDays4.TabIndex = 36
        '
        'TxtDays5
        '
        Me.TxtDays5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays5.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays5.EntryRange.DateMax = New Date(0L)
        Me.TxtDays5.EntryRange.DateMin = New Date(0L)
        Me.TxtDays5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays5.Location = New System.Drawing.Point(910, 451)
        Me.TxtDays5.Name = "TxtDays5"
        Me.TxtDays5.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays5.StatusBarText.StatusBarText = Nothing
        Me.TxtDays5.TabIndex = 40
        '
        'TxtDays6
        '
        Me.TxtDays6.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays6.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays6.EntryRange.DateMax = New Date(0L)
        Me.TxtDays6.EntryRange.DateMin = New Date(0L)
        Me.TxtDays6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays6.Location = New System.Drawing.Point(909, 479)
        Me.TxtDays6.Name = "TxtDays6"
        Me.TxtDays6.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays6.StatusBarText.StatusBarText = Nothing
        Me.TxtDays6.TabIndex = 44
        '
        'TxtDays7
        '
        Me.TxtDays7.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays7.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays7.EntryRange.DateMax = New Date(0L)
        Me.TxtDays7.EntryRange.DateMin = New Date(0L)
        Me.TxtDays7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays7.Location = New System.Drawing.Point(910, 508)
        Me.TxtDays7.Name = "TxtDays7"
        Me.TxtDays7.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays7.StatusBarText.StatusBarText = Nothing
        Me.TxtDays7.TabIndex = 48
        '
        'TxtDays8
        '
        Me.TxtDays8.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays8.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays8.EntryRange.DateMax = New Date(0L)
        Me.TxtDays8.EntryRange.DateMin = New Date(0L)
        Me.TxtDays8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays8.Location = New System.Drawing.Point(910, 538)
        Me.TxtDays8.Name = "TxtDays8"
        Me.TxtDays8.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays8.StatusBarText.StatusBarText = Nothing
        Me.TxtDays8.TabIndex = 52
        '
        'cboTreatment
        '
        Me.cboTreatment.DataFillProperty.Sql = Nothing
        Me.cboTreatment.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboTreatment.EntryValidity.Required = True
        Me.cboTreatment.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTreatment.IsChangedByDesigner = True
        Me.cboTreatment.Location = New System.Drawing.Point(188, 150)
        Me.cboTreatment.Name = "cboTreatment"
        Me.cboTreatment.Size = New System.Drawing.Size(319, 27)
        Me.cboTreatment.TabIndex = 11
        '
        'TxtDays9
        '
        Me.TxtDays9.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays9.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays9.EntryRange.DateMax = New Date(0L)
        Me.TxtDays9.EntryRange.DateMin = New Date(0L)
        Me.TxtDays9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays9.Location = New System.Drawing.Point(911, 567)
        Me.TxtDays9.Name = "TxtDays9"
        Me.TxtDays9.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays9.StatusBarText.StatusBarText = Nothing
        Me.TxtDays9.TabIndex = 56
        '
        'TxtAdmi9
        '
        Me.TxtAdmi9.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi9.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi9.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi9.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi9.Location = New System.Drawing.Point(611, 567)
        Me.TxtAdmi9.Name = "TxtAdmi9"
        Me.TxtAdmi9.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi9.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi9.TabIndex = 55
        '
        'TxtDose9
        '
        Me.TxtDose9.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose9.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose9.EntryRange.DateMax = New Date(0L)
        Me.TxtDose9.EntryRange.DateMin = New Date(0L)
        Me.TxtDose9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose9.Location = New System.Drawing.Point(422, 566)
        Me.TxtDose9.Name = "TxtDose9"
        Me.TxtDose9.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose9.StatusBarText.StatusBarText = Nothing
        Me.TxtDose9.TabIndex = 54
        '
        'TxtMedi9
        '
        Me.TxtMedi9.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi9.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi9.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi9.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi9.Location = New System.Drawing.Point(20, 566)
        Me.TxtMedi9.Name = "TxtMedi9"
        Me.TxtMedi9.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi9.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi9.TabIndex = 53
        '
        'TxtDays10
        '
        Me.TxtDays10.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDays10.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDays10.EntryRange.DateMax = New Date(0L)
        Me.TxtDays10.EntryRange.DateMin = New Date(0L)
        Me.TxtDays10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays10.Location = New System.Drawing.Point(911, 596)
        Me.TxtDays10.Name = "TxtDays10"
        Me.TxtDays10.Size = New System.Drawing.Size(75, 26)
        Me.TxtDays10.StatusBarText.StatusBarText = Nothing
        Me.TxtDays10.TabIndex = 60
        '
        'TxtAdmi10
        '
        Me.TxtAdmi10.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdmi10.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdmi10.EntryRange.DateMax = New Date(0L)
        Me.TxtAdmi10.EntryRange.DateMin = New Date(0L)
        Me.TxtAdmi10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdmi10.Location = New System.Drawing.Point(611, 596)
        Me.TxtAdmi10.Name = "TxtAdmi10"
        Me.TxtAdmi10.Size = New System.Drawing.Size(289, 26)
        Me.TxtAdmi10.StatusBarText.StatusBarText = Nothing
        Me.TxtAdmi10.TabIndex = 59
        '
        'TxtDose10
        '
        Me.TxtDose10.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtDose10.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtDose10.EntryRange.DateMax = New Date(0L)
        Me.TxtDose10.EntryRange.DateMin = New Date(0L)
        Me.TxtDose10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDose10.Location = New System.Drawing.Point(422, 595)
        Me.TxtDose10.Name = "TxtDose10"
        Me.TxtDose10.Size = New System.Drawing.Size(175, 26)
        Me.TxtDose10.StatusBarText.StatusBarText = Nothing
        Me.TxtDose10.TabIndex = 58
        '
        'TxtMedi10
        '
        Me.TxtMedi10.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtMedi10.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtMedi10.EntryRange.DateMax = New Date(0L)
        Me.TxtMedi10.EntryRange.DateMin = New Date(0L)
        Me.TxtMedi10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedi10.Location = New System.Drawing.Point(20, 595)
        Me.TxtMedi10.Name = "TxtMedi10"
        Me.TxtMedi10.Size = New System.Drawing.Size(389, 26)
        Me.TxtMedi10.StatusBarText.StatusBarText = Nothing
        Me.TxtMedi10.TabIndex = 57
        '
        'LabelSp11
        '
        Me.LabelSp11.AutoSize = True
        Me.LabelSp11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp11.Location = New System.Drawing.Point(12, 254)
        Me.LabelSp11.Name = "LabelSp11"
        Me.LabelSp11.Size = New System.Drawing.Size(107, 20)
        Me.LabelSp11.TabIndex = 79
        Me.LabelSp11.Text = "Review With"
        '
        'cboReview
        '
        Me.cboReview.DataFillProperty.Sql = Nothing
        Me.cboReview.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboReview.EntryValidity.Required = True
        Me.cboReview.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReview.IsChangedByDesigner = True
        Me.cboReview.Location = New System.Drawing.Point(187, 252)
        Me.cboReview.Name = "cboReview"
        Me.cboReview.Size = New System.Drawing.Size(135, 27)
        Me.cboReview.TabIndex = 16
        '
        'cboWeeks
        '
        Me.cboWeeks.DataFillProperty.Sql = Nothing
        Me.cboWeeks.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboWeeks.EntryValidity.Required = True
        Me.cboWeeks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWeeks.IsChangedByDesigner = True
        Me.cboWeeks.Location = New System.Drawing.Point(343, 252)
        Me.cboWeeks.Name = "cboWeeks"
        Me.cboWeeks.Size = New System.Drawing.Size(56, 27)
        Me.cboWeeks.TabIndex = 17
        '
        'LabelSp12
        '
        Me.LabelSp12.AutoSize = True
        Me.LabelSp12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp12.Location = New System.Drawing.Point(404, 254)
        Me.LabelSp12.Name = "LabelSp12"
        Me.LabelSp12.Size = New System.Drawing.Size(63, 20)
        Me.LabelSp12.TabIndex = 80
        Me.LabelSp12.Text = "Weeks"
        '
        'LabelSp14
        '
        Me.LabelSp14.AutoSize = True
        Me.LabelSp14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp14.Location = New System.Drawing.Point(772, 254)
        Me.LabelSp14.Name = "LabelSp14"
        Me.LabelSp14.Size = New System.Drawing.Size(42, 20)
        Me.LabelSp14.TabIndex = 81
        Me.LabelSp14.Text = "Diet"
        '
        'cboDiet
        '
        Me.cboDiet.DataFillProperty.Sql = Nothing
        Me.cboDiet.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDiet.EntryValidity.Required = True
        Me.cboDiet.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDiet.IsChangedByDesigner = True
        Me.cboDiet.Location = New System.Drawing.Point(818, 252)
        Me.cboDiet.Name = "cboDiet"
        Me.cboDiet.Size = New System.Drawing.Size(158, 27)
        Me.cboDiet.TabIndex = 19
        '
        'LabelSp15
        '
        Me.LabelSp15.AutoSize = True
        Me.LabelSp15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp15.Location = New System.Drawing.Point(12, 283)
        Me.LabelSp15.Name = "LabelSp15"
        Me.LabelSp15.Size = New System.Drawing.Size(62, 20)
        Me.LabelSp15.TabIndex = 82
        Me.LabelSp15.Text = "Advice"
        '
        'TxtAdvice
        '
        Me.TxtAdvice.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAdvice.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAdvice.EntryRange.DateMax = New Date(0L)
        Me.TxtAdvice.EntryRange.DateMin = New Date(0L)
        Me.TxtAdvice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdvice.Location = New System.Drawing.Point(188, 283)
        Me.TxtAdvice.Name = "TxtAdvice"
        Me.TxtAdvice.Size = New System.Drawing.Size(787, 26)
        Me.TxtAdvice.TabIndex = 20
        '
        'TxtLiqu
        '
        Me.TxtLiqu.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtLiqu.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtLiqu.EntryRange.DateMax = New Date(0L)
        Me.TxtLiqu.EntryRange.DateMin = New Date(0L)
        Me.TxtLiqu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLiqu.Location = New System.Drawing.Point(477, 253)
        Me.TxtLiqu.Name = "TxtLiqu"
        Me.TxtLiqu.Size = New System.Drawing.Size(288, 26)
        Me.TxtLiqu.TabIndex = 18
        '
        'frmDischarge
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
        Me.ClientSize = New System.Drawing.Size(999, 671)
        Me.Controls.Add(Me.TxtLiqu)
        Me.Controls.Add(Me.TxtAdvice)
        Me.Controls.Add(Me.LabelSp15)
        Me.Controls.Add(Me.cboDiet)
        Me.Controls.Add(Me.LabelSp14)
        Me.Controls.Add(Me.LabelSp12)
        Me.Controls.Add(Me.cboWeeks)
        Me.Controls.Add(Me.cboReview)
        Me.Controls.Add(Me.LabelSp11)
        Me.Controls.Add(Me.TxtDays10)
        Me.Controls.Add(Me.TxtAdmi10)
        Me.Controls.Add(Me.TxtDose10)
        Me.Controls.Add(Me.TxtMedi10)
        Me.Controls.Add(Me.TxtDays9)
        Me.Controls.Add(Me.TxtAdmi9)
        Me.Controls.Add(Me.TxtDose9)
        Me.Controls.Add(Me.TxtMedi9)
        Me.Controls.Add(Me.cboTreatment)
        Me.Controls.Add(Me.TxtDays8)
        Me.Controls.Add(Me.TxtDays7)
        Me.Controls.Add(Me.TxtDays6)
        Me.Controls.Add(Me.TxtDays5)
        Me.Controls.Add(Me.TxtDays4)
        Me.Controls.Add(Me.TxtDays3)
        Me.Controls.Add(Me.TxtDays2)
        Me.Controls.Add(Me.TxtDays1)
        Me.Controls.Add(Me.cboPatient)
        Me.Controls.Add(Me.LabelSp13)
        Me.Controls.Add(Me.TxtAdmi8)
        Me.Controls.Add(Me.TxtDose8)
        Me.Controls.Add(Me.TxtMedi8)
        Me.Controls.Add(Me.TxtAdmi7)
        Me.Controls.Add(Me.TxtDose7)
        Me.Controls.Add(Me.TxtMedi7)
        Me.Controls.Add(Me.TxtAdmi6)
        Me.Controls.Add(Me.TxtDose6)
        Me.Controls.Add(Me.TxtMedi6)
        Me.Controls.Add(Me.TxtAdmi5)
        Me.Controls.Add(Me.TxtDose5)
        Me.Controls.Add(Me.TxtMedi5)
        Me.Controls.Add(Me.TxtAdmi4)
        Me.Controls.Add(Me.TxtDose4)
        Me.Controls.Add(Me.TxtMedi4)
        Me.Controls.Add(Me.TxtAdmi3)
        Me.Controls.Add(Me.TxtDose3)
        Me.Controls.Add(Me.TxtMedi3)
        Me.Controls.Add(Me.TxtAdmi2)
        Me.Controls.Add(Me.TxtDose2)
        Me.Controls.Add(Me.TxtMedi2)
        Me.Controls.Add(Me.TxtAdmi1)
        Me.Controls.Add(Me.TxtDose1)
        Me.Controls.Add(Me.TxtMedi1)
        Me.Controls.Add(Me.LabelSp10)
        Me.Controls.Add(Me.LabelSp9)
        Me.Controls.Add(Me.LabelSp8)
        Me.Controls.Add(Me.TxtRestFor)
        Me.Controls.Add(Me.LabelSp7)
        Me.Controls.Add(Me.TxtCourse)
        Me.Controls.Add(Me.LabelSp6)
        Me.Controls.Add(Me.TxtOperation)
        Me.Controls.Add(Me.LabelSp5)
        Me.Controls.Add(Me.TxtBoxDt3)
        Me.Controls.Add(Me.LabelSp4)
        Me.Controls.Add(Me.LabelSp3)
        Me.Controls.Add(Me.TxtDiognosis)
        Me.Controls.Add(Me.LabelSp2)
        Me.Controls.Add(Me.TxtBoxDt2)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.TxtBoxDt1)
        Me.Controls.Add(Me.cboSex)
        Me.Controls.Add(Me.cboDr)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtAge)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtBedNo)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCertificateNo)
        Me.Controls.Add(Me.lblDoctor)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRegNo)
        Me.Controls.Add(Me.TxtAddress)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDischarge"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DISCHARGE CERTIFICATE"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.TxtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtRegNo, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.lblDoctor, 0)
        Me.Controls.SetChildIndex(Me.txtCertificateNo, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtBedNo, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.txtAge, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.cboDr, 0)
        Me.Controls.SetChildIndex(Me.cboSex, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxDt1, 0)
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxDt2, 0)
        Me.Controls.SetChildIndex(Me.LabelSp2, 0)
        Me.Controls.SetChildIndex(Me.TxtDiognosis, 0)
        Me.Controls.SetChildIndex(Me.LabelSp3, 0)
        Me.Controls.SetChildIndex(Me.LabelSp4, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxDt3, 0)
        Me.Controls.SetChildIndex(Me.LabelSp5, 0)
        Me.Controls.SetChildIndex(Me.TxtOperation, 0)
        Me.Controls.SetChildIndex(Me.LabelSp6, 0)
        Me.Controls.SetChildIndex(Me.TxtCourse, 0)
        Me.Controls.SetChildIndex(Me.LabelSp7, 0)
        Me.Controls.SetChildIndex(Me.TxtRestFor, 0)
        Me.Controls.SetChildIndex(Me.LabelSp8, 0)
        Me.Controls.SetChildIndex(Me.LabelSp9, 0)
        Me.Controls.SetChildIndex(Me.LabelSp10, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi1, 0)
        Me.Controls.SetChildIndex(Me.TxtDose1, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi1, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi2, 0)
        Me.Controls.SetChildIndex(Me.TxtDose2, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi2, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi3, 0)
        Me.Controls.SetChildIndex(Me.TxtDose3, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi3, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi4, 0)
        Me.Controls.SetChildIndex(Me.TxtDose4, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi4, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi5, 0)
        Me.Controls.SetChildIndex(Me.TxtDose5, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi5, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi6, 0)
        Me.Controls.SetChildIndex(Me.TxtDose6, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi6, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi7, 0)
        Me.Controls.SetChildIndex(Me.TxtDose7, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi7, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi8, 0)
        Me.Controls.SetChildIndex(Me.TxtDose8, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi8, 0)
        Me.Controls.SetChildIndex(Me.LabelSp13, 0)
        Me.Controls.SetChildIndex(Me.cboPatient, 0)
        Me.Controls.SetChildIndex(Me.TxtDays1, 0)
        Me.Controls.SetChildIndex(Me.TxtDays2, 0)
        Me.Controls.SetChildIndex(Me.TxtDays3, 0)
        Me.Controls.SetChildIndex(Me.TxtDays4, 0)
        Me.Controls.SetChildIndex(Me.TxtDays5, 0)
        Me.Controls.SetChildIndex(Me.TxtDays6, 0)
        Me.Controls.SetChildIndex(Me.TxtDays7, 0)
        Me.Controls.SetChildIndex(Me.TxtDays8, 0)
        Me.Controls.SetChildIndex(Me.cboTreatment, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi9, 0)
        Me.Controls.SetChildIndex(Me.TxtDose9, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi9, 0)
        Me.Controls.SetChildIndex(Me.TxtDays9, 0)
        Me.Controls.SetChildIndex(Me.TxtMedi10, 0)
        Me.Controls.SetChildIndex(Me.TxtDose10, 0)
        Me.Controls.SetChildIndex(Me.TxtAdmi10, 0)
        Me.Controls.SetChildIndex(Me.TxtDays10, 0)
        Me.Controls.SetChildIndex(Me.LabelSp11, 0)
        Me.Controls.SetChildIndex(Me.cboReview, 0)
        Me.Controls.SetChildIndex(Me.cboWeeks, 0)
        Me.Controls.SetChildIndex(Me.LabelSp12, 0)
        Me.Controls.SetChildIndex(Me.LabelSp14, 0)
        Me.Controls.SetChildIndex(Me.cboDiet, 0)
        Me.Controls.SetChildIndex(Me.LabelSp15, 0)
        Me.Controls.SetChildIndex(Me.TxtAdvice, 0)
        Me.Controls.SetChildIndex(Me.TxtLiqu, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
