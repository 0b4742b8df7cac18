Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSER_MANAGER
    Inherits oFormBase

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
        Dim CFocalPoints1 As cFocalPoints = New cFocalPoints()
        Dim CFocalPoints2 As cFocalPoints = New cFocalPoints()
        Dim CFocalPoints3 As cFocalPoints = New cFocalPoints()
        Dim CFocalPoints4 As cFocalPoints = New cFocalPoints()
        Dim CFocalPoints5 As cFocalPoints = New cFocalPoints()
        Dim CFocalPoints6 As cFocalPoints = New cFocalPoints()
        Dim CFocalPoints7 As cFocalPoints = New cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUSER_MANAGER))
        Me.XPanel2 = New HisabSys.Controls.Panel()
        Me.lblCOUNT1 = New HisabSys.Controls.LabelSp()
        Me.XPanel3 = New HisabSys.Controls.Panel()
        Me.lblCHAR_ID1 = New HisabSys.Controls.Label()
        Me.lblUSER_ID1 = New HisabSys.Controls.Label()
        Me.LblAdv1 = New HisabSys.Controls.LabelSp()
        Me.LblAdv2 = New HisabSys.Controls.LabelSp()
        Me.pnlCO_PWD1 = New System.Windows.Forms.Panel()
        Me.chkPwdStatus = New HisabSys.Controls.ChkBox()
        Me.btnRemovePWD = New System.Windows.Forms.Button()
        Me.btnEditPWD = New System.Windows.Forms.Button()
        Me.btnSetPWD = New System.Windows.Forms.Button()
        Me.txtPASS1 = New HisabSys.Controls.TxtBoxHint()
        Me.lblPWD1 = New HisabSys.Controls.LabelSp()
        Me.txtUSER_NAME1 = New HisabSys.Controls.TxtBoxHint()
        Me.LblAdv4 = New HisabSys.Controls.LabelSp()
        Me.cboUsrGroup = New HisabSys.Controls.Cbo()
        Me.LblAdv3 = New HisabSys.Controls.LabelSp()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.XPanel1 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.XPanel2.SuspendLayout()
        Me.XPanel3.SuspendLayout()
        Me.pnlCO_PWD1.SuspendLayout()
        Me.XPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XPanel2
        '
        Me.XPanel2.BackColor = System.Drawing.Color.White
        Me.XPanel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints1.CenterPtX = 0!
        CFocalPoints1.CenterPtY = 0!
        Me.XPanel2.Background.FillColor.FocalPoints = CFocalPoints1
        Me.XPanel2.Border.BorderStyle = eBorderStyle.Custom
        Me.XPanel2.Controls.Add(Me.lblCOUNT1)
        Me.XPanel2.Controls.Add(Me.XPanel3)
        Me.XPanel2.Controls.Add(Me.pnlCO_PWD1)
        Me.XPanel2.Controls.Add(Me.txtPASS1)
        Me.XPanel2.Controls.Add(Me.lblPWD1)
        Me.XPanel2.Controls.Add(Me.txtUSER_NAME1)
        Me.XPanel2.Controls.Add(Me.LblAdv4)
        Me.XPanel2.Controls.Add(Me.cboUsrGroup)
        Me.XPanel2.Controls.Add(Me.LblAdv3)
        Me.XPanel2.Corners.All = CType(-1, Short)
        Me.XPanel2.Corners.LowerLeft = CType(0, Short)
        Me.XPanel2.Corners.LowerRight = CType(0, Short)
        Me.XPanel2.Corners.UpperLeft = CType(10, Short)
        Me.XPanel2.Corners.UpperRight = CType(10, Short)
        Me.XPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPanel2.Location = New System.Drawing.Point(11, 12)
        Me.XPanel2.Name = "XPanel2"
        Me.XPanel2.Size = New System.Drawing.Size(379, 216)
        Me.XPanel2.TabIndex = 191
        '
        'lblCOUNT1
        '
        Me.lblCOUNT1.AutoSize = True
        Me.lblCOUNT1.Blinking.BlinkingOn = True
        Me.lblCOUNT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCOUNT1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCOUNT1.Location = New System.Drawing.Point(135, 198)
        Me.lblCOUNT1.Name = "lblCOUNT1"
        Me.lblCOUNT1.Size = New System.Drawing.Size(52, 12)
        Me.lblCOUNT1.TabIndex = 55
        Me.lblCOUNT1.Text = "lblCOUNT1"
        '
        'XPanel3
        '
        Me.XPanel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.XPanel3.Background.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.XPanel3.Background.FillColor.FillColorC = System.Drawing.Color.ForestGreen
        Me.XPanel3.Background.FillColor.FillType = eFillType.GradientLinear
        Me.XPanel3.Background.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.XPanel3.Border.BorderStyle = eBorderStyle.Custom
        Me.XPanel3.Controls.Add(Me.lblCHAR_ID1)
        Me.XPanel3.Controls.Add(Me.lblUSER_ID1)
        Me.XPanel3.Controls.Add(Me.LblAdv1)
        Me.XPanel3.Controls.Add(Me.LblAdv2)
        Me.XPanel3.Corners.All = CType(0, Short)
        Me.XPanel3.Corners.LowerLeft = CType(0, Short)
        Me.XPanel3.Corners.LowerRight = CType(0, Short)
        Me.XPanel3.Corners.UpperLeft = CType(0, Short)
        Me.XPanel3.Corners.UpperRight = CType(0, Short)
        Me.XPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.XPanel3.Location = New System.Drawing.Point(0, 0)
        Me.XPanel3.Name = "XPanel3"
        Me.XPanel3.Size = New System.Drawing.Size(379, 49)
        Me.XPanel3.TabIndex = 53
        '
        'lblCHAR_ID1
        '
        Me.lblCHAR_ID1.Border.BorderStyle = eBorderStyle.Custom
        Me.lblCHAR_ID1.FillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints2.CenterPtX = 0!
        CFocalPoints2.CenterPtY = 0!
        Me.lblCHAR_ID1.FillColor.FocalPoints = CFocalPoints2
        Me.lblCHAR_ID1.Location = New System.Drawing.Point(311, 11)
        Me.lblCHAR_ID1.Name = "lblCHAR_ID1"
        Me.lblCHAR_ID1.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lblCHAR_ID1.Size = New System.Drawing.Size(49, 22)
        Me.lblCHAR_ID1.StatusBarText.StatusBarText = Nothing
        Me.lblCHAR_ID1.TabIndex = 5
        Me.lblCHAR_ID1.Text = "lblCHAR_ID1"
        Me.lblCHAR_ID1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUSER_ID1
        '
        Me.lblUSER_ID1.Border.BorderStyle = eBorderStyle.Custom
        Me.lblUSER_ID1.Border.Color = System.Drawing.Color.Gainsboro
        Me.lblUSER_ID1.FillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints3.CenterPtX = 0!
        CFocalPoints3.CenterPtY = 0!
        Me.lblUSER_ID1.FillColor.FocalPoints = CFocalPoints3
        Me.lblUSER_ID1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUSER_ID1.ForeColor = System.Drawing.Color.White
        Me.lblUSER_ID1.Location = New System.Drawing.Point(46, 11)
        Me.lblUSER_ID1.Name = "lblUSER_ID1"
        Me.lblUSER_ID1.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lblUSER_ID1.Size = New System.Drawing.Size(49, 22)
        Me.lblUSER_ID1.StatusBarText.StatusBarText = Nothing
        Me.lblUSER_ID1.TabIndex = 4
        Me.lblUSER_ID1.Text = "lblUSER_ID1"
        Me.lblUSER_ID1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'LblAdv2
        '
        Me.LblAdv2.AutoSize = True
        Me.LblAdv2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv2.Location = New System.Drawing.Point(286, 15)
        Me.LblAdv2.Name = "LblAdv2"
        Me.LblAdv2.Size = New System.Drawing.Size(23, 16)
        Me.LblAdv2.TabIndex = 2
        Me.LblAdv2.Text = "ID"
        '
        'pnlCO_PWD1
        '
        Me.pnlCO_PWD1.Controls.Add(Me.chkPwdStatus)
        Me.pnlCO_PWD1.Controls.Add(Me.btnRemovePWD)
        Me.pnlCO_PWD1.Controls.Add(Me.btnEditPWD)
        Me.pnlCO_PWD1.Controls.Add(Me.btnSetPWD)
        Me.pnlCO_PWD1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlCO_PWD1.Location = New System.Drawing.Point(40, 144)
        Me.pnlCO_PWD1.Name = "pnlCO_PWD1"
        Me.pnlCO_PWD1.Size = New System.Drawing.Size(272, 54)
        Me.pnlCO_PWD1.TabIndex = 52
        '
        'chkPwdStatus
        '
        Me.chkPwdStatus.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkPwdStatus.DisabledColors.BackColor = System.Drawing.Color.White
        Me.chkPwdStatus.DisabledColors.ForeColor = System.Drawing.Color.Navy
        Me.chkPwdStatus.Enabled = False
        Me.chkPwdStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkPwdStatus.ForeColor = System.Drawing.Color.Navy
        Me.chkPwdStatus.Location = New System.Drawing.Point(5, 3)
        Me.chkPwdStatus.Name = "chkPwdStatus"
        Me.chkPwdStatus.Size = New System.Drawing.Size(131, 47)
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
        Me.btnRemovePWD.Location = New System.Drawing.Point(203, 27)
        Me.btnRemovePWD.Name = "btnRemovePWD"
        Me.btnRemovePWD.Size = New System.Drawing.Size(63, 22)
        Me.btnRemovePWD.TabIndex = 4
        Me.btnRemovePWD.Text = "Remove"
        Me.btnRemovePWD.UseVisualStyleBackColor = False
        '
        'btnEditPWD
        '
        Me.btnEditPWD.BackColor = System.Drawing.Color.PaleGreen
        Me.btnEditPWD.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnEditPWD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditPWD.Location = New System.Drawing.Point(138, 27)
        Me.btnEditPWD.Name = "btnEditPWD"
        Me.btnEditPWD.Size = New System.Drawing.Size(63, 22)
        Me.btnEditPWD.TabIndex = 2
        Me.btnEditPWD.Text = "Change"
        Me.btnEditPWD.UseVisualStyleBackColor = False
        '
        'btnSetPWD
        '
        Me.btnSetPWD.BackColor = System.Drawing.Color.PaleGreen
        Me.btnSetPWD.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnSetPWD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetPWD.Location = New System.Drawing.Point(138, 4)
        Me.btnSetPWD.Name = "btnSetPWD"
        Me.btnSetPWD.Size = New System.Drawing.Size(128, 22)
        Me.btnSetPWD.TabIndex = 3
        Me.btnSetPWD.Text = "Set New"
        Me.btnSetPWD.UseVisualStyleBackColor = False
        '
        'txtPASS1
        '
        Me.txtPASS1.AEM.Support = eAEMSupport.NoSupport
        Me.txtPASS1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPASS1.Calculator.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints4.CenterPtX = 0!
        CFocalPoints4.CenterPtY = 0!
        Me.txtPASS1.Calculator.FillColor.FocalPoints = CFocalPoints4
        Me.txtPASS1.Enabled = False
        Me.txtPASS1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPASS1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPASS1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPASS1.HintDetails.HintText = "User password"
        Me.txtPASS1.Location = New System.Drawing.Point(178, 122)
        Me.txtPASS1.Name = "txtPASS1"
        Me.txtPASS1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPASS1.Size = New System.Drawing.Size(100, 22)
        Me.txtPASS1.StatusBarText.StatusBarText = Nothing
        Me.txtPASS1.TabIndex = 9
        Me.txtPASS1.UseSystemPasswordChar = True
        '
        'lblPWD1
        '
        Me.lblPWD1.AutoSize = True
        Me.lblPWD1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPWD1.Location = New System.Drawing.Point(97, 125)
        Me.lblPWD1.Name = "lblPWD1"
        Me.lblPWD1.Size = New System.Drawing.Size(76, 16)
        Me.lblPWD1.TabIndex = 8
        Me.lblPWD1.Text = "Password"
        '
        'txtUSER_NAME1
        '
        Me.txtUSER_NAME1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtUSER_NAME1.Calculator.FillColor.FillType = eFillType.GradientLinear
        CFocalPoints5.CenterPtX = 0!
        CFocalPoints5.CenterPtY = 0!
        Me.txtUSER_NAME1.Calculator.FillColor.FocalPoints = CFocalPoints5
        Me.txtUSER_NAME1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtUSER_NAME1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtUSER_NAME1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUSER_NAME1.HintDetails.HintText = "User name"
        Me.txtUSER_NAME1.Location = New System.Drawing.Point(178, 95)
        Me.txtUSER_NAME1.Name = "txtUSER_NAME1"
        Me.txtUSER_NAME1.Size = New System.Drawing.Size(100, 22)
        Me.txtUSER_NAME1.StatusBarText.StatusBarText = Nothing
        Me.txtUSER_NAME1.TabIndex = 7
        Me.txtUSER_NAME1.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        '
        'LblAdv4
        '
        Me.LblAdv4.AutoSize = True
        Me.LblAdv4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv4.Location = New System.Drawing.Point(97, 98)
        Me.LblAdv4.Name = "LblAdv4"
        Me.LblAdv4.Size = New System.Drawing.Size(49, 16)
        Me.LblAdv4.TabIndex = 6
        Me.LblAdv4.Text = "Name"
        '
        'cboUsrGroup
        '
        Me.cboUsrGroup.ColorsNormal.Arrow = System.Drawing.Color.SteelBlue
        Me.cboUsrGroup.ColorsNormal.ArrowBox = System.Drawing.Color.White
        Me.cboUsrGroup.ColorsNormal.Border = System.Drawing.Color.CadetBlue
        Me.cboUsrGroup.DataFillProperty.Sql = Nothing
        Me.cboUsrGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUsrGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUsrGroup.FormattingEnabled = True
        Me.cboUsrGroup.Location = New System.Drawing.Point(178, 62)
        Me.cboUsrGroup.Name = "cboUsrGroup"
        Me.cboUsrGroup.Size = New System.Drawing.Size(100, 23)
        Me.cboUsrGroup.TabIndex = 5
        '
        'LblAdv3
        '
        Me.LblAdv3.AutoSize = True
        Me.LblAdv3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdv3.Location = New System.Drawing.Point(97, 65)
        Me.LblAdv3.Name = "LblAdv3"
        Me.LblAdv3.Size = New System.Drawing.Size(50, 16)
        Me.LblAdv3.TabIndex = 4
        Me.LblAdv3.Text = "Group"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.DisplayCounter.FontSize = 8.25!
        Me.RecNavigator1.DisplayCounter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RecNavigator1.Location = New System.Drawing.Point(93, 237)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(382, 32)
        Me.RecNavigator1.TabIndex = 190
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        Me.RecNavigator1.Text = "RecNavigator1"
        Me.RecNavigator1.ValidCoSupported = False
        '
        'btnFind
        '
        Me.btnFind.Border.BorderStyle = eBorderStyle.Custom
        Me.btnFind.Border.Color = System.Drawing.Color.DimGray
        Me.btnFind.Border.ModeOn = True
        Me.btnFind.Corners.All = CType(0, Short)
        Me.btnFind.Corners.LowerLeft = CType(0, Short)
        Me.btnFind.Corners.LowerRight = CType(0, Short)
        Me.btnFind.Corners.UpperLeft = CType(0, Short)
        Me.btnFind.Corners.UpperRight = CType(0, Short)
        Me.btnFind.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFind.FillColor.FillColorB = System.Drawing.Color.Goldenrod
        Me.btnFind.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnFind.FillColor.FillType = eFillType.GradientPath
        Me.btnFind.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnFind.ForeColor = System.Drawing.Color.Wheat
        Me.btnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFind.ImageIndex = 0
        Me.btnFind.ImageSize = New System.Drawing.Size(30, 30)
        Me.btnFind.IsClicked = False
        Me.btnFind.Location = New System.Drawing.Point(4, 236)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.SideImageSize = New System.Drawing.Size(130, 130)
        Me.btnFind.Size = New System.Drawing.Size(86, 31)
        Me.btnFind.TabIndex = 189
        Me.btnFind.Text = "&Find"
        '
        'XPanel1
        '
        Me.XPanel1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.XPanel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.XPanel1.Background.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.XPanel1.Background.FillColor.FillColorC = System.Drawing.Color.ForestGreen
        Me.XPanel1.Background.FillColor.FillType = eFillType.GradientLinear
        Me.XPanel1.Background.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.XPanel1.Controls.Add(Me.btnExit)
        Me.XPanel1.Controls.Add(Me.btnDelete)
        Me.XPanel1.Controls.Add(Me.btnEdit)
        Me.XPanel1.Controls.Add(Me.btnAdd)
        Me.XPanel1.Corners.All = CType(0, Short)
        Me.XPanel1.Corners.LowerLeft = CType(0, Short)
        Me.XPanel1.Corners.LowerRight = CType(0, Short)
        Me.XPanel1.Corners.UpperLeft = CType(0, Short)
        Me.XPanel1.Corners.UpperRight = CType(0, Short)
        Me.XPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XPanel1.Location = New System.Drawing.Point(0, 273)
        Me.XPanel1.Name = "XPanel1"
        Me.XPanel1.Size = New System.Drawing.Size(401, 52)
        Me.XPanel1.TabIndex = 2
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = eBorderStyle.Custom
        Me.btnExit.Border.Color = System.Drawing.Color.Gray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.Corners.All = CType(0, Short)
        Me.btnExit.Corners.LowerLeft = CType(0, Short)
        Me.btnExit.Corners.LowerRight = CType(0, Short)
        Me.btnExit.Corners.UpperLeft = CType(0, Short)
        Me.btnExit.Corners.UpperRight = CType(0, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnExit.FillColor.FillType = eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(312, 9)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(86, 31)
        Me.btnExit.TabIndex = 188
        Me.btnExit.Text = "E&xit"
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = eBorderStyle.Custom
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
        Me.btnDelete.FillColor.FillType = eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(204, 9)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 31)
        Me.btnDelete.TabIndex = 187
        Me.btnDelete.Text = "Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = eBorderStyle.Custom
        Me.btnEdit.Border.Color = System.Drawing.Color.Gray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.Corners.All = CType(0, Short)
        Me.btnEdit.Corners.LowerLeft = CType(0, Short)
        Me.btnEdit.Corners.LowerRight = CType(0, Short)
        Me.btnEdit.Corners.UpperLeft = CType(0, Short)
        Me.btnEdit.Corners.UpperRight = CType(0, Short)
        Me.btnEdit.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Blue
        Me.btnEdit.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnEdit.FillColor.FillType = eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnEdit.ForeColor = System.Drawing.Color.White
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(114, 9)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(86, 31)
        Me.btnEdit.TabIndex = 186
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = eBorderStyle.Custom
        Me.btnAdd.Border.Color = System.Drawing.Color.Gray
        Me.btnAdd.Border.ModeOn = True
        Me.btnAdd.Corners.All = CType(0, Short)
        Me.btnAdd.Corners.LowerLeft = CType(0, Short)
        Me.btnAdd.Corners.LowerRight = CType(0, Short)
        Me.btnAdd.Corners.UpperLeft = CType(0, Short)
        Me.btnAdd.Corners.UpperRight = CType(0, Short)
        Me.btnAdd.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnAdd.FillColor.FillColor = System.Drawing.SystemColors.Control
        Me.btnAdd.FillColor.FillColorA = System.Drawing.Color.PaleGreen
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnAdd.FillColor.FillType = eFillType.GradientLinear
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnAdd.ForeColor = System.Drawing.Color.White
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(5, 9)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(86, 31)
        Me.btnAdd.TabIndex = 185
        Me.btnAdd.Text = "&Add"
        '
        'frmUSER_MANAGER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints6.CenterPtX = 0!
        CFocalPoints6.CenterPtY = 0!
        Me.Border.FillColor.FocalPoints = CFocalPoints6
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        CFocalPoints7.CenterPtX = 0!
        CFocalPoints7.CenterPtY = 0!
        Me.Border.InnerFillColor.FocalPoints = CFocalPoints7
        Me.ClientSize = New System.Drawing.Size(401, 325)
        Me.Controls.Add(Me.XPanel2)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.XPanel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.CloseButtonDisabled = True
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUSER_MANAGER"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "USER MANAGER"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.XPanel1, 0)
        Me.Controls.SetChildIndex(Me.btnFind, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.XPanel2, 0)
        Me.XPanel2.ResumeLayout(False)
        Me.XPanel2.PerformLayout()
        Me.XPanel3.ResumeLayout(False)
        Me.XPanel3.PerformLayout()
        Me.pnlCO_PWD1.ResumeLayout(False)
        Me.XPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XPanel1 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents XPanel2 As Controls.Panel
    Friend WithEvents LblAdv1 As HisabSys.Controls.LabelSp
    Friend WithEvents LblAdv2 As HisabSys.Controls.LabelSp
    Friend WithEvents LblAdv3 As HisabSys.Controls.LabelSp
    Friend WithEvents cboUsrGroup As HisabSys.Controls.Cbo
    Friend WithEvents LblAdv4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtUSER_NAME1 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents txtPASS1 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents lblPWD1 As HisabSys.Controls.LabelSp
    Friend WithEvents pnlCO_PWD1 As System.Windows.Forms.Panel
    Friend WithEvents btnRemovePWD As System.Windows.Forms.Button
    Friend WithEvents btnEditPWD As System.Windows.Forms.Button
    Friend WithEvents btnSetPWD As System.Windows.Forms.Button
    Friend WithEvents XPanel3 As Controls.Panel
    Friend WithEvents lblUSER_ID1 As Controls.Label
    Friend WithEvents lblCHAR_ID1 As Controls.Label
    Friend WithEvents chkPwdStatus As Controls.ChkBox
    Friend WithEvents lblCOUNT1 As Controls.LabelSp
End Class
End Namespace
