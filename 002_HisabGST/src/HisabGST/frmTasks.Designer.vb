Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTasks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTasks))
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtSubject = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.txtRemarks = New HisabSys.Controls.TxtBox()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.dtStartDate = New HisabSys.Controls.TxtBoxDt()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.dtEndDate = New HisabSys.Controls.TxtBoxDt()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.cboStatus = New HisabSys.Controls.CboBox()
        Me.ChkReminder = New HisabSys.Controls.ChkBox()
        Me.DtReminderDate = New HisabSys.Controls.TxtBoxDt()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.dtCompletionDate = New HisabSys.Controls.TxtBoxDt()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 24)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Subject"
        '
        'txtSubject
        '
        Me.txtSubject.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtSubject.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtSubject.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtSubject.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.Location = New System.Drawing.Point(153, 5)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(794, 29)
        Me.txtSubject.StatusBarText.StatusBarText = Nothing
        Me.txtSubject.TabIndex = 0
        Me.txtSubject.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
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
        Me.Panel1.Location = New System.Drawing.Point(292, 366)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 8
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
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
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
        'txtRemarks
        '
        Me.txtRemarks.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtRemarks.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtRemarks.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtRemarks.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(153, 125)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(794, 221)
        Me.txtRemarks.StatusBarText.StatusBarText = Nothing
        Me.txtRemarks.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 125)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 24)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Remarks"
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.txtSubject
        Me.oAEM1.FocusForEdit = Me.txtSubject
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(414, 407)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 9
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'dtStartDate
        '
        Me.dtStartDate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtStartDate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.dtStartDate.CenturyBySystem = False
        Me.dtStartDate.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtStartDate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtStartDate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtStartDate.EntryValidity.Required = True
        Me.dtStartDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtStartDate.Location = New System.Drawing.Point(153, 45)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.RequiredValidity.Required = True
        Me.dtStartDate.Size = New System.Drawing.Size(98, 29)
        Me.dtStartDate.StatusBarText.StatusBarText = Nothing
        Me.dtStartDate.TabIndex = 1
        Me.dtStartDate.Text = "__/__/__"
        Me.dtStartDate.Value = "null"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 24)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Start Date"
        '
        'dtEndDate
        '
        Me.dtEndDate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtEndDate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.dtEndDate.CenturyBySystem = False
        Me.dtEndDate.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtEndDate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtEndDate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtEndDate.EntryValidity.Required = True
        Me.dtEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEndDate.Location = New System.Drawing.Point(373, 45)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.RequiredValidity.Required = True
        Me.dtEndDate.Size = New System.Drawing.Size(98, 29)
        Me.dtEndDate.StatusBarText.StatusBarText = Nothing
        Me.dtEndDate.TabIndex = 2
        Me.dtEndDate.Text = "__/__/__"
        Me.dtEndDate.Value = "null"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(278, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Due Date"
        '
        'cboStatus
        '
        Me.cboStatus.DataFillProperty.Sql = Nothing
        Me.cboStatus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboStatus.EntryValidity.Required = True
        Me.cboStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStatus.IntegralHeight = False
        Me.cboStatus.IsChangedByDesigner = True
        Me.cboStatus.Items.AddRange(New Object() {"Not Started", "In Progress", "Completed", "waiting on someone else", "Deferred"})
        Me.cboStatus.Location = New System.Drawing.Point(153, 84)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(318, 30)
        Me.cboStatus.TabIndex = 5
        '
        'ChkReminder
        '
        Me.ChkReminder.BackColor = System.Drawing.Color.Transparent
        Me.ChkReminder.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkReminder.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkReminder.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkReminder.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkReminder.Location = New System.Drawing.Point(534, 45)
        Me.ChkReminder.Name = "ChkReminder"
        Me.ChkReminder.Size = New System.Drawing.Size(124, 34)
        Me.ChkReminder.TabIndex = 3
        Me.ChkReminder.Text = "Reminder"
        Me.ChkReminder.TextForNormal = "Reminder"
        Me.ChkReminder.UseVisualStyleBackColor = False
        '
        'DtReminderDate
        '
        Me.DtReminderDate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.DtReminderDate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.DtReminderDate.CenturyBySystem = False
        Me.DtReminderDate.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.DtReminderDate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.DtReminderDate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.DtReminderDate.EntryValidity.Required = True
        Me.DtReminderDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtReminderDate.Location = New System.Drawing.Point(849, 45)
        Me.DtReminderDate.Name = "DtReminderDate"
        Me.DtReminderDate.RequiredValidity.Required = True
        Me.DtReminderDate.Size = New System.Drawing.Size(98, 29)
        Me.DtReminderDate.StatusBarText.StatusBarText = Nothing
        Me.DtReminderDate.TabIndex = 4
        Me.DtReminderDate.Text = "__/__/__"
        Me.DtReminderDate.Value = "null"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(697, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 24)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Reminder Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 24)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Status"
        '
        'dtCompletionDate
        '
        Me.dtCompletionDate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtCompletionDate.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.dtCompletionDate.CenturyBySystem = False
        Me.dtCompletionDate.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtCompletionDate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtCompletionDate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtCompletionDate.EntryValidity.Required = True
        Me.dtCompletionDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtCompletionDate.Location = New System.Drawing.Point(701, 85)
        Me.dtCompletionDate.Name = "dtCompletionDate"
        Me.dtCompletionDate.RequiredValidity.Required = True
        Me.dtCompletionDate.Size = New System.Drawing.Size(98, 29)
        Me.dtCompletionDate.StatusBarText.StatusBarText = Nothing
        Me.dtCompletionDate.TabIndex = 6
        Me.dtCompletionDate.Text = "__/__/__"
        Me.dtCompletionDate.Value = "null"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(535, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(149, 24)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Completion Date"
        '
        'frmTasks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0US, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(959, 444)
        Me.Controls.Add(Me.dtCompletionDate)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtReminderDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChkReminder)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.dtEndDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtStartDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.BelowHisabMenuBar
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTasks"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tasks"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtSubject, 0)
        Me.Controls.SetChildIndex(Me.txtRemarks, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.dtStartDate, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.dtEndDate, 0)
        Me.Controls.SetChildIndex(Me.cboStatus, 0)
        Me.Controls.SetChildIndex(Me.ChkReminder, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.DtReminderDate, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.dtCompletionDate, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtSubject As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents dtStartDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents dtEndDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents cboStatus As HisabSys.Controls.CboBox
    Friend WithEvents ChkReminder As HisabSys.Controls.ChkBox
    Friend WithEvents DtReminderDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents dtCompletionDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp

End Class
End Namespace
