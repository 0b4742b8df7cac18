Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Dim CBlendItems1 As HisabSys.cBlendItems = New HisabSys.cBlendItems()
        Dim cFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim CBlendItems3 As HisabSys.cBlendItems = New HisabSys.cBlendItems()
        Dim cFocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim CBlendItems2 As HisabSys.cBlendItems = New HisabSys.cBlendItems()
        Dim cFocalPoints3 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistration))
        Me.btnRegister = New HisabSys.Controls.CButton()
        Me.GrpBox1 = New HisabSys.Controls.GrpBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.txtEmail = New HisabSys.Controls.TxtBox()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtPhone = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtAddress = New HisabSys.Controls.TxtBox()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtCompanyName = New HisabSys.Controls.TxtBox()
        Me.GrpBox2 = New HisabSys.Controls.GrpBox()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.txtHisabHome = New HisabSys.Controls.TxtBox()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtWindowsVersion = New HisabSys.Controls.TxtBox()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtIpAddress = New HisabSys.Controls.TxtBox()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.txtComputerName = New HisabSys.Controls.TxtBox()
        Me.GrpBox3 = New HisabSys.Controls.GrpBox()
        Me.cboInstallationType = New HisabSys.Controls.CboBox()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.txtKey = New HisabSys.Controls.TxtBox()
        Me.Label14 = New HisabSys.Controls.LabelSp()
        Me.txtSerial = New HisabSys.Controls.TxtBox()
        Me.GrpBox1.SuspendLayout()
        Me.GrpBox2.SuspendLayout()
        Me.GrpBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRegister
        '
        Me.btnRegister.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnRegister.Border, HisabSys.BorderManager).[Color] = System.Drawing.Color.DimGray
        Me.btnRegister.Border.ModeOn = True
        Me.btnRegister.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRegister.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnRegister.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnRegister.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnRegister.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegister.ForeColor = System.Drawing.Color.Black
        Me.btnRegister.ImageIndex = 0
        Me.btnRegister.IsClicked = False
        Me.btnRegister.Location = New System.Drawing.Point(601, 286)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(233, 87)
        Me.btnRegister.TabIndex = 6
        Me.btnRegister.Text = "&Register"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'GrpBox1
        '
        Me.GrpBox1.BackColorOfGp = System.Drawing.Color.Empty
        Me.GrpBox1.Controls.Add(Me.Label3)
        Me.GrpBox1.Controls.Add(Me.txtEmail)
        Me.GrpBox1.Controls.Add(Me.Label2)
        Me.GrpBox1.Controls.Add(Me.txtPhone)
        Me.GrpBox1.Controls.Add(Me.Label1)
        Me.GrpBox1.Controls.Add(Me.txtAddress)
        Me.GrpBox1.Controls.Add(Me.Label6)
        Me.GrpBox1.Controls.Add(Me.txtCompanyName)
        CType(Me.GrpBox1.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        Me.GrpBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpBox1.GrpOptions.Corners.All = CType(6, Short)
        Me.GrpBox1.GrpOptions.Corners.LowerLeft = CType(6, Short)
        Me.GrpBox1.GrpOptions.Corners.LowerRight = CType(6, Short)
        Me.GrpBox1.GrpOptions.Corners.UpperLeft = CType(6, Short)
        Me.GrpBox1.GrpOptions.Corners.UpperRight = CType(6, Short)
        CType(Me.GrpBox1.GrpOptions.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        Me.GrpBox1.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        CBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Gray, System.Drawing.Color.Black}
        CBlendItems1.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        CType(Me.GrpBox1.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FillColorBlend = CBlendItems1
        CType(Me.GrpBox1.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FocalPoints = cFocalPoints1
        Me.GrpBox1.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.GrpBox1.Location = New System.Drawing.Point(12, 12)
        Me.GrpBox1.Name = "GrpBox1"
        Me.GrpBox1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.GrpBox1.Size = New System.Drawing.Size(545, 187)
        Me.GrpBox1.TabIndex = 8
        Me.GrpBox1.TabStop = False
        Me.GrpBox1.Text = "Company General Information"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 24)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "E Mail"
        '
        'txtEmail
        '
        CType(Me.txtEmail.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtEmail.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtEmail.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtEmail.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtEmail.Location = New System.Drawing.Point(176, 148)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(356, 29)
        Me.txtEmail.StatusBarText.StatusBarText = Nothing
        Me.txtEmail.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 24)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Phone Number"
        '
        'txtPhone
        '
        CType(Me.txtPhone.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtPhone.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtPhone.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPhone.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtPhone.Location = New System.Drawing.Point(176, 112)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(356, 29)
        Me.txtPhone.StatusBarText.StatusBarText = Nothing
        Me.txtPhone.TabIndex = 28
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Address"
        '
        'txtAddress
        '
        CType(Me.txtAddress.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtAddress.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtAddress.Location = New System.Drawing.Point(176, 77)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(356, 29)
        Me.txtAddress.StatusBarText.StatusBarText = Nothing
        Me.txtAddress.TabIndex = 26
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(147, 24)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Company Name"
        '
        'txtCompanyName
        '
        CType(Me.txtCompanyName.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtCompanyName.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtCompanyName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtCompanyName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCompanyName.Location = New System.Drawing.Point(177, 42)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(356, 29)
        Me.txtCompanyName.StatusBarText.StatusBarText = Nothing
        Me.txtCompanyName.TabIndex = 24
        '
        'GrpBox2
        '
        Me.GrpBox2.BackColorOfGp = System.Drawing.Color.Empty
        Me.GrpBox2.Controls.Add(Me.Label10)
        Me.GrpBox2.Controls.Add(Me.txtHisabHome)
        Me.GrpBox2.Controls.Add(Me.Label5)
        Me.GrpBox2.Controls.Add(Me.txtWindowsVersion)
        Me.GrpBox2.Controls.Add(Me.Label7)
        Me.GrpBox2.Controls.Add(Me.txtIpAddress)
        Me.GrpBox2.Controls.Add(Me.Label8)
        Me.GrpBox2.Controls.Add(Me.txtComputerName)
        Me.GrpBox2.Enabled = False
        CType(Me.GrpBox2.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        Me.GrpBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpBox2.GrpOptions.Corners.All = CType(6, Short)
        Me.GrpBox2.GrpOptions.Corners.LowerLeft = CType(6, Short)
        Me.GrpBox2.GrpOptions.Corners.LowerRight = CType(6, Short)
        Me.GrpBox2.GrpOptions.Corners.UpperLeft = CType(6, Short)
        Me.GrpBox2.GrpOptions.Corners.UpperRight = CType(6, Short)
        CType(Me.GrpBox2.GrpOptions.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        Me.GrpBox2.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        CBlendItems3.iColor = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Gray, System.Drawing.Color.Black}
        CBlendItems3.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        CType(Me.GrpBox2.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FillColorBlend = CBlendItems3
        CType(Me.GrpBox2.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FocalPoints = cFocalPoints2
        Me.GrpBox2.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.GrpBox2.Location = New System.Drawing.Point(12, 215)
        Me.GrpBox2.Name = "GrpBox2"
        Me.GrpBox2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.GrpBox2.Size = New System.Drawing.Size(544, 189)
        Me.GrpBox2.TabIndex = 32
        Me.GrpBox2.TabStop = False
        Me.GrpBox2.Text = "Computer Details"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 148)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 24)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Soldalix Home"
        '
        'txtHisabHome
        '
        CType(Me.txtHisabHome.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtHisabHome.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtHisabHome.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHisabHome.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHisabHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtHisabHome.Location = New System.Drawing.Point(176, 147)
        Me.txtHisabHome.Name = "txtSoldalixHome"
        Me.txtHisabHome.Size = New System.Drawing.Size(353, 29)
        Me.txtHisabHome.StatusBarText.StatusBarText = Nothing
        Me.txtHisabHome.TabIndex = 34
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 24)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Windows Version"
        '
        'txtWindowsVersion
        '
        CType(Me.txtWindowsVersion.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtWindowsVersion.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtWindowsVersion.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtWindowsVersion.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtWindowsVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtWindowsVersion.Location = New System.Drawing.Point(176, 112)
        Me.txtWindowsVersion.Name = "txtWindowsVersion"
        Me.txtWindowsVersion.Size = New System.Drawing.Size(353, 29)
        Me.txtWindowsVersion.StatusBarText.StatusBarText = Nothing
        Me.txtWindowsVersion.TabIndex = 28
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(101, 24)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "IP Address"
        '
        'txtIpAddress
        '
        CType(Me.txtIpAddress.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtIpAddress.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtIpAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtIpAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtIpAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtIpAddress.Location = New System.Drawing.Point(176, 77)
        Me.txtIpAddress.Name = "txtIpAddress"
        Me.txtIpAddress.Size = New System.Drawing.Size(353, 29)
        Me.txtIpAddress.StatusBarText.StatusBarText = Nothing
        Me.txtIpAddress.TabIndex = 26
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(17, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(149, 24)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Computer Name"
        '
        'txtComputerName
        '
        CType(Me.txtComputerName.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtComputerName.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtComputerName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtComputerName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtComputerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtComputerName.Location = New System.Drawing.Point(177, 42)
        Me.txtComputerName.Name = "txtComputerName"
        Me.txtComputerName.Size = New System.Drawing.Size(353, 29)
        Me.txtComputerName.StatusBarText.StatusBarText = Nothing
        Me.txtComputerName.TabIndex = 24
        '
        'GrpBox3
        '
        Me.GrpBox3.BackColorOfGp = System.Drawing.Color.Empty
        Me.GrpBox3.Controls.Add(Me.cboInstallationType)
        Me.GrpBox3.Controls.Add(Me.Label12)
        Me.GrpBox3.Controls.Add(Me.Label13)
        Me.GrpBox3.Controls.Add(Me.txtKey)
        Me.GrpBox3.Controls.Add(Me.Label14)
        Me.GrpBox3.Controls.Add(Me.txtSerial)
        CType(Me.GrpBox3.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        Me.GrpBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpBox3.GrpOptions.Corners.All = CType(6, Short)
        Me.GrpBox3.GrpOptions.Corners.LowerLeft = CType(6, Short)
        Me.GrpBox3.GrpOptions.Corners.LowerRight = CType(6, Short)
        Me.GrpBox3.GrpOptions.Corners.UpperLeft = CType(6, Short)
        Me.GrpBox3.GrpOptions.Corners.UpperRight = CType(6, Short)
        CType(Me.GrpBox3.GrpOptions.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        Me.GrpBox3.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        CBlendItems2.iColor = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Gray, System.Drawing.Color.Black}
        CBlendItems2.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        CType(Me.GrpBox3.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FillColorBlend = CBlendItems2
        CType(Me.GrpBox3.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FocalPoints = cFocalPoints3
        Me.GrpBox3.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.GrpBox3.Location = New System.Drawing.Point(571, 12)
        Me.GrpBox3.Name = "GrpBox3"
        Me.GrpBox3.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.GrpBox3.Size = New System.Drawing.Size(294, 230)
        Me.GrpBox3.TabIndex = 32
        Me.GrpBox3.TabStop = False
        Me.GrpBox3.Text = "Registration Information"
        '
        'cboInstallationType
        '
        Me.cboInstallationType.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboInstallationType.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboInstallationType.DataFillProperty.Sql = Nothing
        Me.cboInstallationType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboInstallationType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInstallationType.HintHide = True
        Me.cboInstallationType.IntegralHeight = False
        Me.cboInstallationType.Items.AddRange(New Object() {"Client", "Server"})
        Me.cboInstallationType.Location = New System.Drawing.Point(149, 186)
        Me.cboInstallationType.Name = "cboInstallationType"
        Me.cboInstallationType.Size = New System.Drawing.Size(125, 30)
        Me.cboInstallationType.TabIndex = 92
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(16, 186)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(127, 24)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Server / Client"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(16, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(156, 24)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Authorization Key"
        '
        'txtKey
        '
        CType(Me.txtKey.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtKey.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtKey.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtKey.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtKey.Location = New System.Drawing.Point(21, 144)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(253, 29)
        Me.txtKey.StatusBarText.StatusBarText = Nothing
        Me.txtKey.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(17, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(131, 24)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Serial Number"
        '
        'txtSerial
        '
        CType(Me.txtSerial.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtSerial.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.GradientLinear
        Me.txtSerial.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtSerial.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtSerial.Location = New System.Drawing.Point(20, 70)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Size = New System.Drawing.Size(254, 29)
        Me.txtSerial.StatusBarText.StatusBarText = Nothing
        Me.txtSerial.TabIndex = 24
        '
        'frmRegistration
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
        Me.ClientSize = New System.Drawing.Size(877, 411)
        Me.Controls.Add(Me.GrpBox3)
        Me.Controls.Add(Me.GrpBox2)
        Me.Controls.Add(Me.GrpBox1)
        Me.Controls.Add(Me.btnRegister)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRegistration"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Soldalix Registration"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.btnRegister, 0)
        Me.Controls.SetChildIndex(Me.GrpBox1, 0)
        Me.Controls.SetChildIndex(Me.GrpBox2, 0)
        Me.Controls.SetChildIndex(Me.GrpBox3, 0)
        Me.GrpBox1.ResumeLayout(False)
        Me.GrpBox1.PerformLayout()
        Me.GrpBox2.ResumeLayout(False)
        Me.GrpBox2.PerformLayout()
        Me.GrpBox3.ResumeLayout(False)
        Me.GrpBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRegister As HisabSys.Controls.CButton
    Friend WithEvents GrpBox1 As HisabSys.Controls.GrpBox
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCompanyName As HisabSys.Controls.TxtBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtEmail As HisabSys.Controls.TxtBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPhone As HisabSys.Controls.TxtBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtAddress As HisabSys.Controls.TxtBox
    Friend WithEvents GrpBox2 As HisabSys.Controls.GrpBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtHisabHome As HisabSys.Controls.TxtBox
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtWindowsVersion As HisabSys.Controls.TxtBox
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIpAddress As HisabSys.Controls.TxtBox
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtComputerName As HisabSys.Controls.TxtBox
    Friend WithEvents GrpBox3 As HisabSys.Controls.GrpBox
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents txtKey As HisabSys.Controls.TxtBox
    Friend WithEvents Label14 As HisabSys.Controls.LabelSp
    Friend WithEvents txtSerial As HisabSys.Controls.TxtBox
    Friend WithEvents cboInstallationType As HisabSys.Controls.CboBox
End Class
End Namespace
