Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskSchedule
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskSchedule))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPresentStatus = New HisabSys.Controls.CboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.TxtPreparation = New HisabSys.Controls.TxtBox()
        Me.lblPreparation = New System.Windows.Forms.Label()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.TxtTaskName = New HisabSys.Controls.TxtBox()
        Me.TxtRequirement = New HisabSys.Controls.TxtBox()
        Me.dtStartDate = New HisabSys.Controls.TxtBoxDt()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.cboAssignedBy = New HisabSys.Controls.CboBox()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtStartTime = New HisabSys.Controls.TxtBoxNum()
        Me.TxtEndTime = New HisabSys.Controls.TxtBoxNum()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtEndDate = New HisabSys.Controls.TxtBoxDt()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboAssignedTo = New HisabSys.Controls.CboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButtonAssignedTo = New HisabSys.Controls.RadioButton()
        Me.RadioButtonAssignedBy = New HisabSys.Controls.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New HisabSys.Controls.TxtBox()
        Me.DtProposedStart = New HisabSys.Controls.TxtBoxDt()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.CboContact = New HisabSys.Controls.CboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 186)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 24)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Start Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(487, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 24)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Assighed To"
        '
        'cboPresentStatus
        '
        Me.cboPresentStatus.ColorsDisabled.ForeColor = System.Drawing.Color.Black
        Me.cboPresentStatus.DataFillProperty.Sql = Nothing
        Me.cboPresentStatus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPresentStatus.EntryValidity.Required = True
        Me.cboPresentStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPresentStatus.IntegralHeight = False
        Me.cboPresentStatus.IsChangedByDesigner = True
        Me.cboPresentStatus.Items.AddRange(New Object() {"Unscheduled", "Preparing", "Ongoing", "Completed", "Rejected", "Closed"})
        Me.cboPresentStatus.Location = New System.Drawing.Point(182, 253)
        Me.cboPresentStatus.Name = "cboPresentStatus"
        Me.cboPresentStatus.Size = New System.Drawing.Size(284, 30)
        Me.cboPresentStatus.TabIndex = 11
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
        Me.Panel1.Location = New System.Drawing.Point(352, 329)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 13
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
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
        'TxtPreparation
        '
        Me.TxtPreparation.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtPreparation.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.TxtPreparation.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtPreparation.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtPreparation.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.TxtPreparation.Location = New System.Drawing.Point(182, 147)
        Me.TxtPreparation.Name = "TxtPreparation"
        Me.TxtPreparation.Size = New System.Drawing.Size(709, 29)
        Me.TxtPreparation.StatusBarText.StatusBarText = Nothing
        Me.TxtPreparation.TabIndex = 6
        '
        'lblPreparation
        '
        Me.lblPreparation.AutoSize = True
        Me.lblPreparation.BackColor = System.Drawing.Color.Transparent
        Me.lblPreparation.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreparation.Location = New System.Drawing.Point(5, 152)
        Me.lblPreparation.Name = "lblPreparation"
        Me.lblPreparation.Size = New System.Drawing.Size(106, 24)
        Me.lblPreparation.TabIndex = 21
        Me.lblPreparation.Text = "Preparation"
        '
        'oAEM1
        '
        Me.oAEM1.FocusForAdd = Me.TxtTaskName
        Me.oAEM1.FocusForEdit = Me.TxtRequirement
        '
        'TxtTaskName
        '
        Me.TxtTaskName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtTaskName.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.TxtTaskName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtTaskName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtTaskName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.TxtTaskName.Location = New System.Drawing.Point(182, 8)
        Me.TxtTaskName.Name = "TxtTaskName"
        Me.TxtTaskName.Size = New System.Drawing.Size(709, 29)
        Me.TxtTaskName.StatusBarText.StatusBarText = Nothing
        Me.TxtTaskName.TabIndex = 0
        '
        'TxtRequirement
        '
        Me.TxtRequirement.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtRequirement.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.TxtRequirement.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtRequirement.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtRequirement.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRequirement.Location = New System.Drawing.Point(182, 113)
        Me.TxtRequirement.Name = "TxtRequirement"
        Me.TxtRequirement.Size = New System.Drawing.Size(709, 29)
        Me.TxtRequirement.StatusBarText.StatusBarText = Nothing
        Me.TxtRequirement.TabIndex = 5
        '
        'dtStartDate
        '
        Me.dtStartDate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtStartDate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.dtStartDate.CenturyBySystem = False
        Me.dtStartDate.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtStartDate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtStartDate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtStartDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtStartDate.Location = New System.Drawing.Point(182, 183)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.RequiredValidity.ShowErrorIcon = False
        Me.dtStartDate.Size = New System.Drawing.Size(98, 29)
        Me.dtStartDate.StatusBarText.StatusBarText = Nothing
        Me.dtStartDate.TabIndex = 7
        Me.dtStartDate.Text = "__/__/__"
        Me.dtStartDate.TextSelectFull = True
        Me.dtStartDate.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.dtStartDate.Value = "null"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(10, 332)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 14
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'cboAssignedBy
        '
        Me.cboAssignedBy.ColorsDisabled.ForeColor = System.Drawing.Color.Black
        Me.cboAssignedBy.DataFillProperty.Sql = Nothing
        Me.cboAssignedBy.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAssignedBy.EntryValidity.Required = True
        Me.cboAssignedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAssignedBy.IntegralHeight = False
        Me.cboAssignedBy.IsChangedByDesigner = True
        Me.cboAssignedBy.Location = New System.Drawing.Point(182, 78)
        Me.cboAssignedBy.Name = "cboAssignedBy"
        Me.cboAssignedBy.Size = New System.Drawing.Size(284, 30)
        Me.cboAssignedBy.TabIndex = 3
        '
        'btnFilter
        '
        Me.btnFilter.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFilter.Border.Color = System.Drawing.Color.DimGray
        Me.btnFilter.Border.ModeOn = True
        Me.btnFilter.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFilter.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFilter.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFilter.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.btnFilter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilter.ForeColor = System.Drawing.Color.Black
        Me.btnFilter.ImageIndex = 0
        Me.btnFilter.IsClicked = False
        Me.btnFilter.Location = New System.Drawing.Point(624, 198)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(112, 65)
        Me.btnFilter.TabIndex = 30
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 24)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Task Name"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(294, 186)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 24)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Start Time"
        '
        'TxtStartTime
        '
        Me.TxtStartTime.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtStartTime.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.TxtStartTime.EntryNumber.AllowNegative = False
        Me.TxtStartTime.EntryNumber.DecimalLength = 2
        Me.TxtStartTime.EntryValidity.Required = True
        Me.TxtStartTime.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.TxtStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.TxtStartTime.IsChangedByDesigner = True
        Me.TxtStartTime.Location = New System.Drawing.Point(401, 183)
        Me.TxtStartTime.Name = "TxtStartTime"
        Me.TxtStartTime.Size = New System.Drawing.Size(65, 29)
        Me.TxtStartTime.StatusBarText.StatusBarText = Nothing
        Me.TxtStartTime.TabIndex = 8
        Me.TxtStartTime.Text = "0.00"
        Me.TxtStartTime.VfpLike = True
        '
        'TxtEndTime
        '
        Me.TxtEndTime.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtEndTime.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.TxtEndTime.EntryNumber.AllowNegative = False
        Me.TxtEndTime.EntryNumber.DecimalLength = 2
        Me.TxtEndTime.EntryValidity.Required = True
        Me.TxtEndTime.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.NegativeNos
        Me.TxtEndTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.TxtEndTime.IsChangedByDesigner = True
        Me.TxtEndTime.Location = New System.Drawing.Point(401, 218)
        Me.TxtEndTime.Name = "TxtEndTime"
        Me.TxtEndTime.Size = New System.Drawing.Size(65, 29)
        Me.TxtEndTime.StatusBarText.StatusBarText = Nothing
        Me.TxtEndTime.TabIndex = 10
        Me.TxtEndTime.Text = "0.00"
        Me.TxtEndTime.VfpLike = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(294, 221)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 24)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "End Time"
        '
        'dtEndDate
        '
        Me.dtEndDate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtEndDate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.dtEndDate.CenturyBySystem = False
        Me.dtEndDate.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtEndDate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtEndDate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEndDate.Location = New System.Drawing.Point(182, 218)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.RequiredValidity.ShowErrorIcon = False
        Me.dtEndDate.Size = New System.Drawing.Size(98, 29)
        Me.dtEndDate.StatusBarText.StatusBarText = Nothing
        Me.dtEndDate.TabIndex = 9
        Me.dtEndDate.Text = "__/__/__"
        Me.dtEndDate.TextSelectFull = True
        Me.dtEndDate.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.dtEndDate.Value = "null"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 221)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 24)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "End Date"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 81)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 24)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Assigned By"
        '
        'cboAssignedTo
        '
        Me.cboAssignedTo.ColorsDisabled.ForeColor = System.Drawing.Color.Black
        Me.cboAssignedTo.DataFillProperty.Sql = Nothing
        Me.cboAssignedTo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAssignedTo.EntryValidity.Required = True
        Me.cboAssignedTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAssignedTo.IntegralHeight = False
        Me.cboAssignedTo.IsChangedByDesigner = True
        Me.cboAssignedTo.Location = New System.Drawing.Point(648, 77)
        Me.cboAssignedTo.Name = "cboAssignedTo"
        Me.cboAssignedTo.Size = New System.Drawing.Size(243, 30)
        Me.cboAssignedTo.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(5, 259)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(129, 24)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Present Status"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 24)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Requirement"
        '
        'RadioButtonAssignedTo
        '
        Me.RadioButtonAssignedTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonAssignedTo.Location = New System.Drawing.Point(742, 235)
        Me.RadioButtonAssignedTo.Name = "RadioButtonAssignedTo"
        Me.RadioButtonAssignedTo.Size = New System.Drawing.Size(151, 28)
        Me.RadioButtonAssignedTo.TabIndex = 29
        Me.RadioButtonAssignedTo.TabStop = True
        Me.RadioButtonAssignedTo.Text = "Assigned To"
        Me.RadioButtonAssignedTo.UseVisualStyleBackColor = True
        '
        'RadioButtonAssignedBy
        '
        Me.RadioButtonAssignedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonAssignedBy.Location = New System.Drawing.Point(742, 198)
        Me.RadioButtonAssignedBy.Name = "RadioButtonAssignedBy"
        Me.RadioButtonAssignedBy.Size = New System.Drawing.Size(151, 30)
        Me.RadioButtonAssignedBy.TabIndex = 28
        Me.RadioButtonAssignedBy.TabStop = True
        Me.RadioButtonAssignedBy.Text = "Assigned By"
        Me.RadioButtonAssignedBy.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 294)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 24)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Remarks"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtRemarks.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.TxtRemarks.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtRemarks.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.TxtRemarks.Location = New System.Drawing.Point(182, 289)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(709, 29)
        Me.TxtRemarks.StatusBarText.StatusBarText = Nothing
        Me.TxtRemarks.TabIndex = 12
        '
        'DtProposedStart
        '
        Me.DtProposedStart.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DtProposedStart.Calculator.FillColor.FillType = HisabSys.eFillType.GradientPath
        Me.DtProposedStart.CenturyBySystem = False
        Me.DtProposedStart.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.DtProposedStart.EntryRange.DateMax = New Date(CType(0, Long))
        Me.DtProposedStart.EntryRange.DateMin = New Date(CType(0, Long))
        Me.DtProposedStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtProposedStart.Location = New System.Drawing.Point(182, 43)
        Me.DtProposedStart.Name = "DtProposedStart"
        Me.DtProposedStart.RequiredValidity.ShowErrorIcon = False
        Me.DtProposedStart.Size = New System.Drawing.Size(98, 29)
        Me.DtProposedStart.StatusBarText.StatusBarText = Nothing
        Me.DtProposedStart.TabIndex = 1
        Me.DtProposedStart.Text = "__/__/__"
        Me.DtProposedStart.TextSelectFull = True
        Me.DtProposedStart.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.Begenning
        Me.DtProposedStart.Value = "null"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(135, 24)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Proposed Date"
        '
        'lblContact
        '
        Me.lblContact.AutoSize = True
        Me.lblContact.BackColor = System.Drawing.Color.Transparent
        Me.lblContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact.ForeColor = System.Drawing.Color.Maroon
        Me.lblContact.Location = New System.Drawing.Point(283, 47)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(80, 24)
        Me.lblContact.TabIndex = 17
        Me.lblContact.Text = "Contact"
        '
        'CboContact
        '
        Me.CboContact.DataFillProperty.Sql = Nothing
        Me.CboContact.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboContact.EntryValidity.Required = True
        Me.CboContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboContact.IntegralHeight = False
        Me.CboContact.IsChangedByDesigner = True
        Me.CboContact.Location = New System.Drawing.Point(361, 43)
        Me.CboContact.Name = "CboContact"
        Me.CboContact.Size = New System.Drawing.Size(375, 30)
        Me.CboContact.TabIndex = 2
        '
        'frmTaskSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(905, 376)
        Me.Controls.Add(Me.TxtTaskName)
        Me.Controls.Add(Me.lblContact)
        Me.Controls.Add(Me.CboContact)
        Me.Controls.Add(Me.DtProposedStart)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtRemarks)
        Me.Controls.Add(Me.RadioButtonAssignedTo)
        Me.Controls.Add(Me.RadioButtonAssignedBy)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboAssignedTo)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtEndTime)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dtEndDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtStartTime)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.TxtRequirement)
        Me.Controls.Add(Me.cboAssignedBy)
        Me.Controls.Add(Me.dtStartDate)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.lblPreparation)
        Me.Controls.Add(Me.TxtPreparation)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cboPresentStatus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTaskSchedule"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Task Manager"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cboPresentStatus, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.TxtPreparation, 0)
        Me.Controls.SetChildIndex(Me.lblPreparation, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.dtStartDate, 0)
        Me.Controls.SetChildIndex(Me.cboAssignedBy, 0)
        Me.Controls.SetChildIndex(Me.TxtRequirement, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.TxtStartTime, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.dtEndDate, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.TxtEndTime, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.cboAssignedTo, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.RadioButtonAssignedBy, 0)
        Me.Controls.SetChildIndex(Me.RadioButtonAssignedTo, 0)
        Me.Controls.SetChildIndex(Me.TxtRemarks, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.DtProposedStart, 0)
        Me.Controls.SetChildIndex(Me.CboContact, 0)
        Me.Controls.SetChildIndex(Me.lblContact, 0)
        Me.Controls.SetChildIndex(Me.TxtTaskName, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cboPresentStatus As HisabSys.Controls.CboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents TxtPreparation As HisabSys.Controls.TxtBox
    Friend WithEvents lblPreparation As Label
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents lblDrAccAmt As Label
    Friend WithEvents dtStartDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents cboAssignedBy As HisabSys.Controls.CboBox
    Friend WithEvents TxtRequirement As HisabSys.Controls.TxtBox
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TxtStartTime As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtEndTime As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As Label
    Friend WithEvents dtEndDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents cboAssignedTo As HisabSys.Controls.CboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents RadioButtonAssignedTo As HisabSys.Controls.RadioButton
    Friend WithEvents RadioButtonAssignedBy As HisabSys.Controls.RadioButton
    Friend WithEvents Label11 As Label
    Friend WithEvents TxtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents DtProposedStart As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label6 As Label
    Friend WithEvents lblContact As Label
    Friend WithEvents CboContact As HisabSys.Controls.CboBox
    Friend WithEvents TxtTaskName As HisabSys.Controls.TxtBox
End Class
End Namespace
