Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCOMPANY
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCOMPANY))
        Me.XPanel2 = New HisabSys.Controls.Panel()
        Me.btnExit_1 = New HisabSys.Controls.xButton()
        Me.btnDelete_1 = New HisabSys.Controls.xButton()
        Me.btnEdit_1 = New HisabSys.Controls.xButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.XPanel1 = New HisabSys.Controls.Panel()
        Me.btnEditOpenDt1 = New HisabSys.Controls.CButton()
        Me.pnlCO_PWD1 = New HisabSys.Controls.Panel()
        Me.chkPwdStatus = New HisabSys.Controls.ChkBox()
        Me.btnRemovePWD = New System.Windows.Forms.Button()
        Me.btnSetPWD = New System.Windows.Forms.Button()
        Me.btnEditPWD = New System.Windows.Forms.Button()
        Me.dtClosing1 = New HisabSys.Controls.DateTimePicker()
        Me.LblAdv11 = New HisabSys.Controls.LabelSp()
        Me.dtOpening1 = New HisabSys.Controls.DateTimePicker()
        Me.LblAdv10 = New HisabSys.Controls.LabelSp()
        Me.pnlINFO2 = New HisabSys.Controls.Panel()
        Me.DtPickerREGDT1 = New HisabSys.Controls.DateTimePicker()
        Me.LblAdv8 = New HisabSys.Controls.LabelSp()
        Me.txtREG_NO1 = New HisabSys.Controls.TxtBox()
        Me.LblAdv9 = New HisabSys.Controls.LabelSp()
        Me.DtPickerDLDT1 = New HisabSys.Controls.DateTimePicker()
        Me.LblAdv6 = New HisabSys.Controls.LabelSp()
        Me.txtDLNO1 = New HisabSys.Controls.TxtBox()
        Me.LblAdv7 = New HisabSys.Controls.LabelSp()
        Me.DtPickerTINDT1 = New HisabSys.Controls.DateTimePicker()
        Me.LblAdv5 = New HisabSys.Controls.LabelSp()
        Me.txtTIN1 = New HisabSys.Controls.TxtBox()
        Me.LblAdv3 = New HisabSys.Controls.LabelSp()
        Me.txtADD4 = New HisabSys.Controls.TxtBox()
        Me.txtADD3 = New HisabSys.Controls.TxtBox()
        Me.txtADD2 = New HisabSys.Controls.TxtBox()
        Me.txtADD1 = New HisabSys.Controls.TxtBox()
        Me.LblAdv2 = New HisabSys.Controls.LabelSp()
        Me.txtCO_NM1 = New HisabSys.Controls.TxtBoxHint()
        Me.LblAdv4 = New HisabSys.Controls.LabelSp()
        Me.XPanel3 = New HisabSys.Controls.Panel()
        Me.lblCO_CODE1 = New HisabSys.Controls.Label()
        Me.LblAdv1 = New HisabSys.Controls.LabelSp()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.XPanel2.SuspendLayout()
        Me.XPanel1.SuspendLayout()
        Me.pnlCO_PWD1.SuspendLayout()
        Me.pnlINFO2.SuspendLayout()
        Me.XPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'XPanel2
        '
        Me.XPanel2.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.XPanel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.XPanel2.Background.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.XPanel2.Background.FillColor.FillColorC = System.Drawing.Color.ForestGreen
        Me.XPanel2.Background.FillColor.FillType = eFillType.GradientLinear
        Me.XPanel2.Background.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.XPanel2.Controls.Add(Me.btnExit_1)
        Me.XPanel2.Controls.Add(Me.btnDelete_1)
        Me.XPanel2.Controls.Add(Me.btnEdit_1)
        Me.XPanel2.Controls.Add(Me.btnDelete)
        Me.XPanel2.Controls.Add(Me.btnEdit)
        Me.XPanel2.Controls.Add(Me.btnExit)
        Me.XPanel2.Corners.All = CType(0, Short)
        Me.XPanel2.Corners.LowerLeft = CType(0, Short)
        Me.XPanel2.Corners.LowerRight = CType(0, Short)
        Me.XPanel2.Corners.UpperLeft = CType(0, Short)
        Me.XPanel2.Corners.UpperRight = CType(0, Short)
        Me.XPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XPanel2.Location = New System.Drawing.Point(0, 318)
        Me.XPanel2.Name = "XPanel2"
        Me.XPanel2.Size = New System.Drawing.Size(602, 52)
        Me.XPanel2.TabIndex = 1
        '
        'btnExit_1
        '
        Me.btnExit_1.BackColor = System.Drawing.Color.Yellow
        Me.btnExit_1.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnExit_1.Border.BorderStyle = eBorderStyle.Custom
        Me.btnExit_1.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnExit_1.Corners.All = CType(0, Short)
        Me.btnExit_1.Corners.LowerLeft = CType(0, Short)
        Me.btnExit_1.Corners.LowerRight = CType(0, Short)
        Me.btnExit_1.Corners.UpperLeft = CType(0, Short)
        Me.btnExit_1.Corners.UpperRight = CType(0, Short)
        Me.btnExit_1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit_1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit_1.ForeColor = System.Drawing.Color.White
        Me.btnExit_1.GlassGlowColor = System.Drawing.Color.Gold
        Me.btnExit_1.Location = New System.Drawing.Point(384, 11)
        Me.btnExit_1.Name = "btnExit_1"
        Me.btnExit_1.Size = New System.Drawing.Size(86, 31)
        Me.btnExit_1.TabIndex = 2
        Me.btnExit_1.Text = "Exit"
        Me.btnExit_1.Visible = False
        '
        'btnDelete_1
        '
        Me.btnDelete_1.BackColor = System.Drawing.Color.Red
        Me.btnDelete_1.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnDelete_1.Border.BorderStyle = eBorderStyle.Custom
        Me.btnDelete_1.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnDelete_1.Corners.All = CType(0, Short)
        Me.btnDelete_1.Corners.LowerLeft = CType(0, Short)
        Me.btnDelete_1.Corners.LowerRight = CType(0, Short)
        Me.btnDelete_1.Corners.UpperLeft = CType(0, Short)
        Me.btnDelete_1.Corners.UpperRight = CType(0, Short)
        Me.btnDelete_1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete_1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete_1.ForeColor = System.Drawing.Color.White
        Me.btnDelete_1.GlassGlowColor = System.Drawing.Color.Red
        Me.btnDelete_1.Location = New System.Drawing.Point(296, 11)
        Me.btnDelete_1.Name = "btnDelete_1"
        Me.btnDelete_1.Size = New System.Drawing.Size(86, 31)
        Me.btnDelete_1.TabIndex = 1
        Me.btnDelete_1.Text = "Delete"
        Me.btnDelete_1.Visible = False
        '
        'btnEdit_1
        '
        Me.btnEdit_1.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnEdit_1.BackColorOfGp = System.Drawing.Color.Empty
        Me.btnEdit_1.Border.BorderStyle = eBorderStyle.Custom
        Me.btnEdit_1.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnEdit_1.Corners.All = CType(0, Short)
        Me.btnEdit_1.Corners.LowerLeft = CType(0, Short)
        Me.btnEdit_1.Corners.LowerRight = CType(0, Short)
        Me.btnEdit_1.Corners.UpperLeft = CType(0, Short)
        Me.btnEdit_1.Corners.UpperRight = CType(0, Short)
        Me.btnEdit_1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit_1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnEdit_1.ForeColor = System.Drawing.Color.White
        Me.btnEdit_1.GlassGlowColor = System.Drawing.Color.Blue
        Me.btnEdit_1.Location = New System.Drawing.Point(206, 11)
        Me.btnEdit_1.Name = "btnEdit_1"
        Me.btnEdit_1.Size = New System.Drawing.Size(86, 31)
        Me.btnEdit_1.TabIndex = 0
        Me.btnEdit_1.Text = "&Edit"
        Me.btnEdit_1.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDelete.Border.Color = System.Drawing.Color.Gray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.Corners.All = CType(0, Short)
        Me.btnDelete.Corners.LowerLeft = CType(0, Short)
        Me.btnDelete.Corners.LowerRight = CType(0, Short)
        Me.btnDelete.Corners.UpperLeft = CType(0, Short)
        Me.btnDelete.Corners.UpperRight = CType(0, Short)
        Me.btnDelete.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Red
        Me.btnDelete.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnDelete.FillColor.FillColorA = System.Drawing.Color.BlanchedAlmond
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(114, 11)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 31)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnEdit.Border.Color = System.Drawing.Color.Gray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.Corners.All = CType(0, Short)
        Me.btnEdit.Corners.LowerLeft = CType(0, Short)
        Me.btnEdit.Corners.LowerRight = CType(0, Short)
        Me.btnEdit.Corners.UpperLeft = CType(0, Short)
        Me.btnEdit.Corners.UpperRight = CType(0, Short)
        Me.btnEdit.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Blue
        Me.btnEdit.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnEdit.ForeColor = System.Drawing.Color.White
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(24, 11)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(86, 31)
        Me.btnEdit.TabIndex = 0
        Me.btnEdit.Text = "&Edit"
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnExit.Border.Color = System.Drawing.Color.Gray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.Corners.All = CType(0, Short)
        Me.btnExit.Corners.LowerLeft = CType(0, Short)
        Me.btnExit.Corners.LowerRight = CType(0, Short)
        Me.btnExit.Corners.UpperLeft = CType(0, Short)
        Me.btnExit.Corners.UpperRight = CType(0, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(493, 10)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(86, 31)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        '
        'XPanel1
        '
        Me.XPanel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.XPanel1.Background.FillColor.FillColorB = System.Drawing.Color.SkyBlue
        Me.XPanel1.Background.FillColor.FillColorC = System.Drawing.Color.PowderBlue
        Me.XPanel1.Background.FillColor.FillType = eFillType.GradientLinear
        Me.XPanel1.Background.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.XPanel1.Border.BorderStyle = eBorderStyle.Custom
        Me.XPanel1.Controls.Add(Me.btnEditOpenDt1)
        Me.XPanel1.Controls.Add(Me.pnlCO_PWD1)
        Me.XPanel1.Controls.Add(Me.dtClosing1)
        Me.XPanel1.Controls.Add(Me.LblAdv11)
        Me.XPanel1.Controls.Add(Me.dtOpening1)
        Me.XPanel1.Controls.Add(Me.LblAdv10)
        Me.XPanel1.Controls.Add(Me.pnlINFO2)
        Me.XPanel1.Controls.Add(Me.txtADD4)
        Me.XPanel1.Controls.Add(Me.txtADD3)
        Me.XPanel1.Controls.Add(Me.txtADD2)
        Me.XPanel1.Controls.Add(Me.txtADD1)
        Me.XPanel1.Controls.Add(Me.LblAdv2)
        Me.XPanel1.Controls.Add(Me.txtCO_NM1)
        Me.XPanel1.Controls.Add(Me.LblAdv4)
        Me.XPanel1.Controls.Add(Me.XPanel3)
        Me.XPanel1.Corners.All = CType(0, Short)
        Me.XPanel1.Corners.LowerLeft = CType(0, Short)
        Me.XPanel1.Corners.LowerRight = CType(0, Short)
        Me.XPanel1.Corners.UpperLeft = CType(0, Short)
        Me.XPanel1.Corners.UpperRight = CType(0, Short)
        Me.XPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.XPanel1.Location = New System.Drawing.Point(0, 0)
        Me.XPanel1.Name = "XPanel1"
        Me.XPanel1.Size = New System.Drawing.Size(602, 319)
        Me.XPanel1.TabIndex = 0
        '
        'btnEditOpenDt1
        '
        Me.btnEditOpenDt1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnEditOpenDt1.Border.Color = System.Drawing.Color.DimGray
        Me.btnEditOpenDt1.Border.ModeOn = True
        Me.btnEditOpenDt1.Corners.All = CType(0, Short)
        Me.btnEditOpenDt1.Corners.LowerLeft = CType(0, Short)
        Me.btnEditOpenDt1.Corners.LowerRight = CType(0, Short)
        Me.btnEditOpenDt1.Corners.UpperLeft = CType(0, Short)
        Me.btnEditOpenDt1.Corners.UpperRight = CType(0, Short)
        Me.btnEditOpenDt1.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Yellow
        Me.btnEditOpenDt1.FillColor.FillColor = System.Drawing.Color.Yellow
        Me.btnEditOpenDt1.FillColor.FillColorA = System.Drawing.Color.Yellow
        Me.btnEditOpenDt1.FillColor.FillColorB = System.Drawing.Color.Orange
        Me.btnEditOpenDt1.FillColor.FillColorC = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEditOpenDt1.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEditOpenDt1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditOpenDt1.ForeColor = System.Drawing.Color.Black
        Me.btnEditOpenDt1.ImageIndex = 0
        Me.btnEditOpenDt1.IsClicked = False
        Me.btnEditOpenDt1.Location = New System.Drawing.Point(226, 284)
        Me.btnEditOpenDt1.Name = "btnEditOpenDt1"
        Me.btnEditOpenDt1.Size = New System.Drawing.Size(42, 23)
        Me.btnEditOpenDt1.TabIndex = 69
        Me.btnEditOpenDt1.Text = "Edit"
        Me.btnEditOpenDt1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditOpenDt1.Visible = False
        '
        'pnlCO_PWD1
        '
        Me.pnlCO_PWD1.BackColor = System.Drawing.Color.Transparent
        Me.pnlCO_PWD1.Background.FillColor.FillColor = System.Drawing.Color.Khaki
        Me.pnlCO_PWD1.Border.BorderStyle = eBorderStyle.Custom
        Me.pnlCO_PWD1.Controls.Add(Me.chkPwdStatus)
        Me.pnlCO_PWD1.Controls.Add(Me.btnRemovePWD)
        Me.pnlCO_PWD1.Controls.Add(Me.btnSetPWD)
        Me.pnlCO_PWD1.Controls.Add(Me.btnEditPWD)
        Me.pnlCO_PWD1.Location = New System.Drawing.Point(439, 61)
        Me.pnlCO_PWD1.Name = "pnlCO_PWD1"
        Me.pnlCO_PWD1.Size = New System.Drawing.Size(140, 108)
        Me.pnlCO_PWD1.TabIndex = 68
        '
        'chkPwdStatus
        '
        Me.chkPwdStatus.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkPwdStatus.DisabledColors.BackColor = System.Drawing.Color.White
        Me.chkPwdStatus.DisabledColors.ForeColor = System.Drawing.Color.Navy
        Me.chkPwdStatus.Enabled = False
        Me.chkPwdStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkPwdStatus.ForeColor = System.Drawing.Color.Navy
        Me.chkPwdStatus.Location = New System.Drawing.Point(5, 6)
        Me.chkPwdStatus.Name = "chkPwdStatus"
        Me.chkPwdStatus.Size = New System.Drawing.Size(130, 47)
        Me.chkPwdStatus.TabIndex = 0
        Me.chkPwdStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkPwdStatus.TextForNormal = ""
        Me.chkPwdStatus.UseVisualStyleBackColor = True
        '
        'btnRemovePWD
        '
        Me.btnRemovePWD.BackColor = System.Drawing.Color.PaleGreen
        Me.btnRemovePWD.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnRemovePWD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemovePWD.Location = New System.Drawing.Point(71, 79)
        Me.btnRemovePWD.Name = "btnRemovePWD"
        Me.btnRemovePWD.Size = New System.Drawing.Size(63, 22)
        Me.btnRemovePWD.TabIndex = 4
        Me.btnRemovePWD.Text = "Remove"
        Me.btnRemovePWD.UseVisualStyleBackColor = False
        '
        'btnSetPWD
        '
        Me.btnSetPWD.BackColor = System.Drawing.Color.PaleGreen
        Me.btnSetPWD.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnSetPWD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetPWD.Location = New System.Drawing.Point(6, 56)
        Me.btnSetPWD.Name = "btnSetPWD"
        Me.btnSetPWD.Size = New System.Drawing.Size(128, 22)
        Me.btnSetPWD.TabIndex = 3
        Me.btnSetPWD.Text = "Set New"
        Me.btnSetPWD.UseVisualStyleBackColor = False
        '
        'btnEditPWD
        '
        Me.btnEditPWD.BackColor = System.Drawing.Color.PaleGreen
        Me.btnEditPWD.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnEditPWD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditPWD.Location = New System.Drawing.Point(6, 79)
        Me.btnEditPWD.Name = "btnEditPWD"
        Me.btnEditPWD.Size = New System.Drawing.Size(63, 22)
        Me.btnEditPWD.TabIndex = 2
        Me.btnEditPWD.Text = "Change"
        Me.btnEditPWD.UseVisualStyleBackColor = False
        '
        'dtClosing1
        '
        Me.dtClosing1.AEM.Support = HisabSys.eAEMSupport.NoSupport
        Me.dtClosing1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtClosing1.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtClosing1.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtClosing1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtClosing1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtClosing1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtClosing1.CustomFormat = "dd/MM/yy"
        Me.dtClosing1.DefaultValue = New Date(2015, 1, 5, 0, 0, 0, 0)
        Me.dtClosing1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
        Me.dtClosing1.Enabled = False
        Me.dtClosing1.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.dtClosing1.EntryRange.MinValue = New Date(CType(0, Long))
        Me.dtClosing1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtClosing1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtClosing1.Location = New System.Drawing.Point(476, 283)
        Me.dtClosing1.Name = "dtClosing1"
        Me.dtClosing1.Size = New System.Drawing.Size(102, 22)
        Me.dtClosing1.TabIndex = 66
        Me.dtClosing1.Value = New Date(2011, 3, 17, 20, 4, 13, 843)
        Me.dtClosing1.Value2 = New Date(2011, 3, 17, 20, 4, 13, 843)
        '
        'LblAdv11
        '
        Me.LblAdv11.AutoSize = True
        Me.LblAdv11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv11.Location = New System.Drawing.Point(381, 286)
        Me.LblAdv11.Name = "LblAdv11"
        Me.LblAdv11.Size = New System.Drawing.Size(89, 15)
        Me.LblAdv11.TabIndex = 65
        Me.LblAdv11.Text = "Closing Date"
        '
        'dtOpening1
        '
        Me.dtOpening1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtOpening1.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtOpening1.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtOpening1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtOpening1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtOpening1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtOpening1.CustomFormat = "dd/MM/yy"
        Me.dtOpening1.DefaultValue = New Date(2015, 1, 5, 0, 0, 0, 0)
        Me.dtOpening1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
        Me.dtOpening1.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.dtOpening1.EntryRange.MinValue = New Date(CType(0, Long))
        Me.dtOpening1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtOpening1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtOpening1.Location = New System.Drawing.Point(121, 284)
        Me.dtOpening1.Name = "dtOpening1"
        Me.dtOpening1.Options.NoDelKeySupport = True
        Me.dtOpening1.Size = New System.Drawing.Size(102, 22)
        Me.dtOpening1.TabIndex = 64
        Me.dtOpening1.Value = New Date(2011, 3, 17, 20, 4, 13, 843)
        Me.dtOpening1.Value2 = New Date(2011, 3, 17, 20, 4, 13, 843)
        '
        'LblAdv10
        '
        Me.LblAdv10.AutoSize = True
        Me.LblAdv10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv10.Location = New System.Drawing.Point(20, 286)
        Me.LblAdv10.Name = "LblAdv10"
        Me.LblAdv10.Size = New System.Drawing.Size(95, 15)
        Me.LblAdv10.TabIndex = 63
        Me.LblAdv10.Text = "Opening Date"
        '
        'pnlINFO2
        '
        Me.pnlINFO2.BackColor = System.Drawing.Color.Transparent
        Me.pnlINFO2.Background.FillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlINFO2.Border.BorderStyle = eBorderStyle.Custom
        Me.pnlINFO2.Controls.Add(Me.DtPickerREGDT1)
        Me.pnlINFO2.Controls.Add(Me.LblAdv8)
        Me.pnlINFO2.Controls.Add(Me.txtREG_NO1)
        Me.pnlINFO2.Controls.Add(Me.LblAdv9)
        Me.pnlINFO2.Controls.Add(Me.DtPickerDLDT1)
        Me.pnlINFO2.Controls.Add(Me.LblAdv6)
        Me.pnlINFO2.Controls.Add(Me.txtDLNO1)
        Me.pnlINFO2.Controls.Add(Me.LblAdv7)
        Me.pnlINFO2.Controls.Add(Me.DtPickerTINDT1)
        Me.pnlINFO2.Controls.Add(Me.LblAdv5)
        Me.pnlINFO2.Controls.Add(Me.txtTIN1)
        Me.pnlINFO2.Controls.Add(Me.LblAdv3)
        Me.pnlINFO2.Corners.All = CType(12, Short)
        Me.pnlINFO2.Corners.LowerLeft = CType(12, Short)
        Me.pnlINFO2.Corners.LowerRight = CType(12, Short)
        Me.pnlINFO2.Corners.UpperLeft = CType(12, Short)
        Me.pnlINFO2.Corners.UpperRight = CType(12, Short)
        Me.pnlINFO2.Location = New System.Drawing.Point(23, 183)
        Me.pnlINFO2.Name = "pnlINFO2"
        Me.pnlINFO2.Size = New System.Drawing.Size(556, 87)
        Me.pnlINFO2.TabIndex = 62
        '
        'DtPickerREGDT1
        '
        Me.DtPickerREGDT1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtPickerREGDT1.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.DtPickerREGDT1.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.DtPickerREGDT1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.DtPickerREGDT1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DtPickerREGDT1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.DtPickerREGDT1.CustomFormat = "dd/MM/yy"
        Me.DtPickerREGDT1.DefaultValue = New Date(2015, 1, 5, 0, 0, 0, 0)
        Me.DtPickerREGDT1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
        Me.DtPickerREGDT1.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.DtPickerREGDT1.EntryRange.MinValue = New Date(CType(0, Long))
        Me.DtPickerREGDT1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtPickerREGDT1.Location = New System.Drawing.Point(429, 54)
        Me.DtPickerREGDT1.Name = "DtPickerREGDT1"
        Me.DtPickerREGDT1.Size = New System.Drawing.Size(84, 20)
        Me.DtPickerREGDT1.TabIndex = 69
        Me.DtPickerREGDT1.Value = New Date(2011, 3, 17, 20, 4, 13, 843)
        Me.DtPickerREGDT1.Value2 = New Date(2011, 3, 17, 20, 4, 13, 843)
        '
        'LblAdv8
        '
        Me.LblAdv8.AutoSize = True
        Me.LblAdv8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv8.Location = New System.Drawing.Point(360, 58)
        Me.LblAdv8.Name = "LblAdv8"
        Me.LblAdv8.Size = New System.Drawing.Size(63, 15)
        Me.LblAdv8.TabIndex = 68
        Me.LblAdv8.Text = "Valid Upto"
        '
        'txtREG_NO1
        '
        Me.txtREG_NO1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtREG_NO1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtREG_NO1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtREG_NO1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtREG_NO1.Location = New System.Drawing.Point(79, 54)
        Me.txtREG_NO1.Name = "txtREG_NO1"
        Me.txtREG_NO1.Size = New System.Drawing.Size(260, 20)
        Me.txtREG_NO1.StatusBarText.StatusBarText = Nothing
        Me.txtREG_NO1.TabIndex = 67
        '
        'LblAdv9
        '
        Me.LblAdv9.AutoSize = True
        Me.LblAdv9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv9.Location = New System.Drawing.Point(24, 58)
        Me.LblAdv9.Name = "LblAdv9"
        Me.LblAdv9.Size = New System.Drawing.Size(55, 15)
        Me.LblAdv9.TabIndex = 66
        Me.LblAdv9.Text = "Reg. No."
        '
        'DtPickerDLDT1
        '
        Me.DtPickerDLDT1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtPickerDLDT1.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.DtPickerDLDT1.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.DtPickerDLDT1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.DtPickerDLDT1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DtPickerDLDT1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.DtPickerDLDT1.CustomFormat = "dd/MM/yy"
        Me.DtPickerDLDT1.DefaultValue = New Date(2015, 1, 5, 0, 0, 0, 0)
        Me.DtPickerDLDT1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
        Me.DtPickerDLDT1.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.DtPickerDLDT1.EntryRange.MinValue = New Date(CType(0, Long))
        Me.DtPickerDLDT1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtPickerDLDT1.Location = New System.Drawing.Point(429, 32)
        Me.DtPickerDLDT1.Name = "DtPickerDLDT1"
        Me.DtPickerDLDT1.Size = New System.Drawing.Size(84, 20)
        Me.DtPickerDLDT1.TabIndex = 65
        Me.DtPickerDLDT1.Value = New Date(2011, 3, 17, 20, 4, 13, 843)
        Me.DtPickerDLDT1.Value2 = New Date(2011, 3, 17, 20, 4, 13, 843)
        '
        'LblAdv6
        '
        Me.LblAdv6.AutoSize = True
        Me.LblAdv6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv6.Location = New System.Drawing.Point(360, 36)
        Me.LblAdv6.Name = "LblAdv6"
        Me.LblAdv6.Size = New System.Drawing.Size(63, 15)
        Me.LblAdv6.TabIndex = 64
        Me.LblAdv6.Text = "Valid Upto"
        '
        'txtDLNO1
        '
        Me.txtDLNO1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDLNO1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtDLNO1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtDLNO1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtDLNO1.Location = New System.Drawing.Point(79, 32)
        Me.txtDLNO1.Name = "txtDLNO1"
        Me.txtDLNO1.Size = New System.Drawing.Size(260, 20)
        Me.txtDLNO1.StatusBarText.StatusBarText = Nothing
        Me.txtDLNO1.TabIndex = 63
        '
        'LblAdv7
        '
        Me.LblAdv7.AutoSize = True
        Me.LblAdv7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv7.Location = New System.Drawing.Point(24, 36)
        Me.LblAdv7.Name = "LblAdv7"
        Me.LblAdv7.Size = New System.Drawing.Size(48, 15)
        Me.LblAdv7.TabIndex = 62
        Me.LblAdv7.Text = "DL. No."
        '
        'DtPickerTINDT1
        '
        Me.DtPickerTINDT1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtPickerTINDT1.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.DtPickerTINDT1.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.DtPickerTINDT1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.DtPickerTINDT1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DtPickerTINDT1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.DtPickerTINDT1.CustomFormat = "dd/MM/yy"
        Me.DtPickerTINDT1.DefaultValue = New Date(2015, 1, 5, 0, 0, 0, 0)
        Me.DtPickerTINDT1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
        Me.DtPickerTINDT1.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.DtPickerTINDT1.EntryRange.MinValue = New Date(CType(0, Long))
        Me.DtPickerTINDT1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtPickerTINDT1.Location = New System.Drawing.Point(429, 10)
        Me.DtPickerTINDT1.Name = "DtPickerTINDT1"
        Me.DtPickerTINDT1.Size = New System.Drawing.Size(84, 20)
        Me.DtPickerTINDT1.TabIndex = 61
        Me.DtPickerTINDT1.Value = New Date(2011, 3, 17, 20, 4, 13, 843)
        Me.DtPickerTINDT1.Value2 = New Date(2011, 3, 17, 20, 4, 13, 843)
        '
        'LblAdv5
        '
        Me.LblAdv5.AutoSize = True
        Me.LblAdv5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv5.Location = New System.Drawing.Point(360, 14)
        Me.LblAdv5.Name = "LblAdv5"
        Me.LblAdv5.Size = New System.Drawing.Size(63, 15)
        Me.LblAdv5.TabIndex = 60
        Me.LblAdv5.Text = "Valid Upto"
        '
        'txtTIN1
        '
        Me.txtTIN1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTIN1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtTIN1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTIN1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTIN1.Location = New System.Drawing.Point(79, 10)
        Me.txtTIN1.Name = "txtTIN1"
        Me.txtTIN1.Size = New System.Drawing.Size(260, 20)
        Me.txtTIN1.StatusBarText.StatusBarText = Nothing
        Me.txtTIN1.TabIndex = 59
        '
        'LblAdv3
        '
        Me.LblAdv3.AutoSize = True
        Me.LblAdv3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv3.Location = New System.Drawing.Point(24, 14)
        Me.LblAdv3.Name = "LblAdv3"
        Me.LblAdv3.Size = New System.Drawing.Size(26, 15)
        Me.LblAdv3.TabIndex = 58
        Me.LblAdv3.Text = "TIN"
        '
        'txtADD4
        '
        Me.txtADD4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtADD4.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtADD4.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtADD4.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtADD4.Location = New System.Drawing.Point(102, 150)
        Me.txtADD4.Name = "txtADD4"
        Me.txtADD4.Size = New System.Drawing.Size(299, 20)
        Me.txtADD4.StatusBarText.StatusBarText = Nothing
        Me.txtADD4.TabIndex = 61
        '
        'txtADD3
        '
        Me.txtADD3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtADD3.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtADD3.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtADD3.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtADD3.Location = New System.Drawing.Point(102, 129)
        Me.txtADD3.Name = "txtADD3"
        Me.txtADD3.Size = New System.Drawing.Size(299, 20)
        Me.txtADD3.StatusBarText.StatusBarText = Nothing
        Me.txtADD3.TabIndex = 60
        '
        'txtADD2
        '
        Me.txtADD2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtADD2.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtADD2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtADD2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtADD2.Location = New System.Drawing.Point(102, 108)
        Me.txtADD2.Name = "txtADD2"
        Me.txtADD2.Size = New System.Drawing.Size(299, 20)
        Me.txtADD2.StatusBarText.StatusBarText = Nothing
        Me.txtADD2.TabIndex = 59
        '
        'txtADD1
        '
        Me.txtADD1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtADD1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtADD1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtADD1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtADD1.Location = New System.Drawing.Point(102, 87)
        Me.txtADD1.Name = "txtADD1"
        Me.txtADD1.Size = New System.Drawing.Size(299, 20)
        Me.txtADD1.StatusBarText.StatusBarText = Nothing
        Me.txtADD1.TabIndex = 58
        '
        'LblAdv2
        '
        Me.LblAdv2.AutoSize = True
        Me.LblAdv2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv2.Location = New System.Drawing.Point(23, 89)
        Me.LblAdv2.Name = "LblAdv2"
        Me.LblAdv2.Size = New System.Drawing.Size(58, 15)
        Me.LblAdv2.TabIndex = 57
        Me.LblAdv2.Text = "Address"
        '
        'txtCO_NM1
        '
        Me.txtCO_NM1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCO_NM1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.txtCO_NM1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtCO_NM1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtCO_NM1.EntryValidity.Required = True
        Me.txtCO_NM1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCO_NM1.HintDetails.HintText = "Company name"
        Me.txtCO_NM1.Location = New System.Drawing.Point(102, 59)
        Me.txtCO_NM1.Name = "txtCO_NM1"
        Me.txtCO_NM1.Size = New System.Drawing.Size(300, 22)
        Me.txtCO_NM1.StatusBarText.StatusBarText = Nothing
        Me.txtCO_NM1.TabIndex = 56
        Me.txtCO_NM1.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'LblAdv4
        '
        Me.LblAdv4.AutoSize = True
        Me.LblAdv4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv4.Location = New System.Drawing.Point(23, 62)
        Me.LblAdv4.Name = "LblAdv4"
        Me.LblAdv4.Size = New System.Drawing.Size(45, 15)
        Me.LblAdv4.TabIndex = 55
        Me.LblAdv4.Text = "Name"
        '
        'XPanel3
        '
        Me.XPanel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.XPanel3.Background.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.XPanel3.Background.FillColor.FillColorC = System.Drawing.Color.ForestGreen
        Me.XPanel3.Background.FillColor.FillType = eFillType.GradientLinear
        Me.XPanel3.Background.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.XPanel3.Controls.Add(Me.lblCO_CODE1)
        Me.XPanel3.Controls.Add(Me.LblAdv1)
        Me.XPanel3.Corners.All = CType(0, Short)
        Me.XPanel3.Corners.LowerLeft = CType(0, Short)
        Me.XPanel3.Corners.LowerRight = CType(0, Short)
        Me.XPanel3.Corners.UpperLeft = CType(0, Short)
        Me.XPanel3.Corners.UpperRight = CType(0, Short)
        Me.XPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.XPanel3.Location = New System.Drawing.Point(0, 0)
        Me.XPanel3.Name = "XPanel3"
        Me.XPanel3.Size = New System.Drawing.Size(602, 49)
        Me.XPanel3.TabIndex = 54
        '
        'lblCO_CODE1
        '
        Me.lblCO_CODE1.Border.BorderStyle = eBorderStyle.Custom
        Me.lblCO_CODE1.Border.Color = System.Drawing.Color.Gainsboro
        Me.lblCO_CODE1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblCO_CODE1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCO_CODE1.ForeColor = System.Drawing.Color.White
        Me.lblCO_CODE1.Location = New System.Drawing.Point(46, 11)
        Me.lblCO_CODE1.Name = "lblCO_CODE1"
        Me.lblCO_CODE1.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lblCO_CODE1.Size = New System.Drawing.Size(49, 22)
        Me.lblCO_CODE1.StatusBarText.StatusBarText = Nothing
        Me.lblCO_CODE1.TabIndex = 4
        Me.lblCO_CODE1.Text = "lblCO_CODE1"
        Me.lblCO_CODE1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAdv1
        '
        Me.LblAdv1.AutoSize = True
        Me.LblAdv1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv1.ForeColor = System.Drawing.Color.White
        Me.LblAdv1.Location = New System.Drawing.Point(20, 15)
        Me.LblAdv1.Name = "LblAdv1"
        Me.LblAdv1.Size = New System.Drawing.Size(23, 16)
        Me.LblAdv1.TabIndex = 0
        Me.LblAdv1.Text = "ID"
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        '
        'frmCOMPANY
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
        Me.ClientSize = New System.Drawing.Size(602, 370)
        Me.Controls.Add(Me.XPanel2)
        Me.Controls.Add(Me.XPanel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HisabForm.CloseButtonDisabled = True
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCOMPANY"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Company Information"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.XPanel1, 0)
        Me.Controls.SetChildIndex(Me.XPanel2, 0)
        Me.XPanel2.ResumeLayout(False)
        Me.XPanel1.ResumeLayout(False)
        Me.XPanel1.PerformLayout()
        Me.pnlCO_PWD1.ResumeLayout(False)
        Me.pnlINFO2.ResumeLayout(False)
        Me.pnlINFO2.PerformLayout()
        Me.XPanel3.ResumeLayout(False)
        Me.XPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XPanel2 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents XPanel1 As HisabSys.Controls.Panel
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents XPanel3 As HisabSys.Controls.Panel
    Friend WithEvents lblCO_CODE1 As HisabSys.Controls.Label
    Friend WithEvents LblAdv1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCO_NM1 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents LblAdv4 As HisabSys.Controls.LabelSp
    Friend WithEvents LblAdv2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtADD1 As HisabSys.Controls.TxtBox
    Friend WithEvents txtADD4 As HisabSys.Controls.TxtBox
    Friend WithEvents txtADD3 As HisabSys.Controls.TxtBox
    Friend WithEvents txtADD2 As HisabSys.Controls.TxtBox
    Friend WithEvents pnlINFO2 As HisabSys.Controls.Panel
    Friend WithEvents LblAdv3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTIN1 As HisabSys.Controls.TxtBox
    Friend WithEvents LblAdv5 As HisabSys.Controls.LabelSp
    Friend WithEvents DtPickerTINDT1 As HisabSys.Controls.DateTimePicker
    Friend WithEvents DtPickerDLDT1 As HisabSys.Controls.DateTimePicker
    Friend WithEvents LblAdv6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtDLNO1 As HisabSys.Controls.TxtBox
    Friend WithEvents LblAdv7 As HisabSys.Controls.LabelSp
    Friend WithEvents DtPickerREGDT1 As HisabSys.Controls.DateTimePicker
    Friend WithEvents LblAdv8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtREG_NO1 As HisabSys.Controls.TxtBox
    Friend WithEvents LblAdv9 As HisabSys.Controls.LabelSp
    Friend WithEvents LblAdv10 As HisabSys.Controls.LabelSp
    Friend WithEvents dtOpening1 As HisabSys.Controls.DateTimePicker
    Friend WithEvents LblAdv11 As HisabSys.Controls.LabelSp
    Friend WithEvents dtClosing1 As HisabSys.Controls.DateTimePicker
    Friend WithEvents pnlCO_PWD1 As HisabSys.Controls.Panel
    Friend WithEvents chkPwdStatus As HisabSys.Controls.ChkBox
    Friend WithEvents btnRemovePWD As System.Windows.Forms.Button
    Friend WithEvents btnSetPWD As System.Windows.Forms.Button
    Friend WithEvents btnEditPWD As System.Windows.Forms.Button
    Friend WithEvents btnEditOpenDt1 As HisabSys.Controls.CButton
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents btnEdit_1 As HisabSys.Controls.xButton
    Friend WithEvents btnDelete_1 As HisabSys.Controls.xButton
    Friend WithEvents btnExit_1 As HisabSys.Controls.xButton
End Class
End Namespace
