Namespace HisabSys
Partial Class frmSystemDataView
    Inherits HisabSys.oFormBase
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim NewBlendItems1 As HisabSys.cBlendItems = New HisabSys.cBlendItems
        Dim NewFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints
        Me.Label16.TabIndex = 253
        Me.Label16.Text = "FlatButtonsBack"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label16.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label15
        '
        Me.Label15.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label15.Location = New System.Drawing.Point(3, 85)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 32)
        Me.Label15.TabIndex = 252
        Me.Label15.Text = "ButtonsBack"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label6
        '
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Location = New System.Drawing.Point(1, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.RotateAngle = -30
        Me.Label6.Size = New System.Drawing.Size(75, 52)
        Me.Label6.TabIndex = 171
        Me.Label6.Text = "FormBack"
        Me.Label6.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp227
        '
        Me.LabelSp227.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp227.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp227.Location = New System.Drawing.Point(10, 383)
        Me.LabelSp227.Name = "LabelSp227"
        Me.LabelSp227.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp227.StatusBarText = "SystemData.Master.Theme"
        Me.LabelSp227.TabIndex = 174
        Me.LabelSp227.Text = "System"
        Me.LabelSp227.TextPaintCustom = True
        '
        'Panel2
        '
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Corners.All = 0
        Me.Panel2.Corners.LowerLeft = 0
        Me.Panel2.Corners.LowerRight = 0
        Me.Panel2.Corners.UpperLeft = 0
        Me.Panel2.Corners.UpperRight = 0
        Me.Panel2.Location = New System.Drawing.Point(51, 216)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(206, 120)
        Me.Panel2.TabIndex = 172
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Location = New System.Drawing.Point(97, 70)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(102, 23)
        Me.Button4.TabIndex = 172
        Me.Button4.Text = "FlatButtonBack"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label14.Location = New System.Drawing.Point(92, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(112, 55)
        Me.Label14.TabIndex = 253
        Me.Label14.Text = "FlatButtonsBack"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label14.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label13
        '
        Me.Label13.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label13.Location = New System.Drawing.Point(3, 85)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 32)
        Me.Label13.TabIndex = 252
        Me.Label13.Text = "ButtonsBack"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label5
        '
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Location = New System.Drawing.Point(1, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.RotateAngle = -30
        Me.Label5.Size = New System.Drawing.Size(75, 52)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "FormBack"
        Me.Label5.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp226
        '
        Me.LabelSp226.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp226.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp226.Location = New System.Drawing.Point(10, 194)
        Me.LabelSp226.Name = "LabelSp226"
        Me.LabelSp226.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp226.TabIndex = 171
        Me.LabelSp226.Text = "Custom"
        '
        'Panel1
        '
        Me.Panel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Corners.All = 0
        Me.Panel1.Corners.LowerLeft = 0
        Me.Panel1.Corners.LowerRight = 0
        Me.Panel1.Corners.UpperLeft = 0
        Me.Panel1.Corners.UpperRight = 0
        Me.Panel1.Location = New System.Drawing.Point(51, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(206, 120)
        Me.Panel1.TabIndex = 170
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(97, 70)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 23)
        Me.Button1.TabIndex = 172
        Me.Button1.Text = "FlatButtonBack"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label12.Location = New System.Drawing.Point(92, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 55)
        Me.Label12.TabIndex = 251
        Me.Label12.Text = "FlatButtonsBack"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label12.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label11
        '
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Location = New System.Drawing.Point(3, 85)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 32)
        Me.Label11.TabIndex = 250
        Me.Label11.Text = "ButtonsBack"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label4
        '
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Location = New System.Drawing.Point(1, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.RotateAngle = -30
        Me.Label4.Size = New System.Drawing.Size(75, 52)
        Me.Label4.TabIndex = 171
        Me.Label4.Text = "FormBack"
        Me.Label4.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp225
        '
        Me.LabelSp225.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp225.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp225.Location = New System.Drawing.Point(10, 5)
        Me.LabelSp225.Name = "LabelSp225"
        Me.LabelSp225.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp225.TabIndex = 168
        Me.LabelSp225.Text = "Default"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LabelSp265)
        Me.TabPage1.Controls.Add(Me.LabelSp266)
        Me.TabPage1.Controls.Add(Me.LabelSp264)
        Me.TabPage1.Controls.Add(Me.LabelSp263)
        Me.TabPage1.Controls.Add(Me.LabelSp261)
        Me.TabPage1.Controls.Add(Me.LabelSp262)
        Me.TabPage1.Controls.Add(Me.IsRegistered)
        Me.TabPage1.Controls.Add(Me.LabelSp260)
        Me.TabPage1.Controls.Add(Me.LabelSp259)
        Me.TabPage1.Controls.Add(Me.LabelSp258)
        Me.TabPage1.Controls.Add(Me.LabelSp257)
        Me.TabPage1.Controls.Add(Me.LabelSp256)
        Me.TabPage1.Controls.Add(Me.LabelSp255)
        Me.TabPage1.Controls.Add(Me.LabelSp254)
        Me.TabPage1.Controls.Add(Me.LabelSp253)
        Me.TabPage1.Controls.Add(Me.LabelSp252)
        Me.TabPage1.Controls.Add(Me.LabelSp251)
        Me.TabPage1.Controls.Add(Me.LabelSp250)
        Me.TabPage1.Controls.Add(Me.btnRemove)
        Me.TabPage1.Controls.Add(Me.LabelSp249)
        Me.TabPage1.Controls.Add(Me.TxtBox6)
        Me.TabPage1.Controls.Add(Me.TxtBox5)
        Me.TabPage1.Controls.Add(Me.LabelSp248)
        Me.TabPage1.Controls.Add(Me.LabelSp239)
        Me.TabPage1.Controls.Add(Me.LabelSp240)
        Me.TabPage1.Controls.Add(Me.LabelSp247)
        Me.TabPage1.Controls.Add(Me.LabelSp246)
        Me.TabPage1.Controls.Add(Me.LabelSp245)
        Me.TabPage1.Controls.Add(Me.LabelSp244)
        Me.TabPage1.Controls.Add(Me.LabelSp243)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1170, 563)
        Me.TabPage1.TabIndex = 7
        Me.TabPage1.Text = "Activation"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LabelSp265
        '
        Me.LabelSp265.BackColor = System.Drawing.Color.White
        Me.LabelSp265.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp265.Location = New System.Drawing.Point(172, 502)
        Me.LabelSp265.Name = "LabelSp265"
        Me.LabelSp265.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp265.TabIndex = 273
        Me.LabelSp265.Text = "LabelSp265"
        '
        'LabelSp266
        '
        Me.LabelSp266.AutoSize = True
        Me.LabelSp266.Location = New System.Drawing.Point(31, 505)
        Me.LabelSp266.Name = "LabelSp266"
        Me.LabelSp266.Size = New System.Drawing.Size(95, 16)
        Me.LabelSp266.TabIndex = 272
        Me.LabelSp266.Text = "BiosReleseDate"
        '
        'LabelSp264
        '
        Me.LabelSp264.BackColor = System.Drawing.Color.White
        Me.LabelSp264.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp264.Location = New System.Drawing.Point(172, 51)
        Me.LabelSp264.Name = "LabelSp264"
        Me.LabelSp264.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp264.TabIndex = 271
        Me.LabelSp264.Text = "LabelSp264"
        '
        'LabelSp263
        '
        Me.LabelSp263.AutoSize = True
        Me.LabelSp263.Location = New System.Drawing.Point(31, 51)
        Me.LabelSp263.Name = "LabelSp263"
        Me.LabelSp263.Size = New System.Drawing.Size(94, 16)
        Me.LabelSp263.TabIndex = 270
        Me.LabelSp263.Text = "AuthoringMode"
        '
        'LabelSp261
        '
        Me.LabelSp261.BackColor = System.Drawing.Color.White
        Me.LabelSp261.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp261.Location = New System.Drawing.Point(172, 99)
        Me.LabelSp261.Name = "LabelSp261"
        Me.LabelSp261.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp261.TabIndex = 268
        Me.LabelSp261.Text = "LabelSp261"
        '
        'LabelSp262
        '
        Me.LabelSp262.AutoSize = True
        Me.LabelSp262.Location = New System.Drawing.Point(32, 100)
        Me.LabelSp262.Name = "LabelSp262"
        Me.LabelSp262.Size = New System.Drawing.Size(99, 16)
        Me.LabelSp262.TabIndex = 267
        Me.LabelSp262.Text = "ActivationStatus"
        '
        'IsRegistered
        '
        Me.IsRegistered.BackColor = System.Drawing.Color.Transparent
        Me.IsRegistered.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsRegistered.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsRegistered.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsRegistered.Enabled = False
        Me.IsRegistered.Location = New System.Drawing.Point(31, 121)
        Me.IsRegistered.Name = "IsRegistered"
        Me.IsRegistered.Size = New System.Drawing.Size(155, 20)
        Me.IsRegistered.TabIndex = 266
        Me.IsRegistered.Text = "IsRegistered"
        Me.IsRegistered.TextForNormal = "IsRegistered"
        Me.IsRegistered.UseVisualStyleBackColor = False
        '
        'LabelSp260
        '
        Me.LabelSp260.BackColor = System.Drawing.Color.White
        Me.LabelSp260.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp260.Location = New System.Drawing.Point(172, 480)
        Me.LabelSp260.Name = "LabelSp260"
        Me.LabelSp260.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp260.TabIndex = 264
        Me.LabelSp260.Text = "LabelSp260"
        '
        'LabelSp259
        '
        Me.LabelSp259.AutoSize = True
        Me.LabelSp259.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Strikeout, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp259.Location = New System.Drawing.Point(31, 483)
        Me.LabelSp259.Name = "LabelSp259"
        Me.LabelSp259.Size = New System.Drawing.Size(99, 16)
        Me.LabelSp259.TabIndex = 263
        Me.LabelSp259.Text = "GetMACAddress"
        '
        'LabelSp258
        '
        Me.LabelSp258.BackColor = System.Drawing.Color.White
        Me.LabelSp258.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp258.Location = New System.Drawing.Point(172, 457)
        Me.LabelSp258.Name = "LabelSp258"
        Me.LabelSp258.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp258.TabIndex = 262
        Me.LabelSp258.Text = "LabelSp258"
        '
        'LabelSp257
        '
        Me.LabelSp257.AutoSize = True
        Me.LabelSp257.Location = New System.Drawing.Point(31, 459)
        Me.LabelSp257.Name = "LabelSp257"
        Me.LabelSp257.Size = New System.Drawing.Size(112, 16)
        Me.LabelSp257.TabIndex = 261
        Me.LabelSp257.Text = "GetMotherBoardID"
        '
        'LabelSp256
        '
        Me.LabelSp256.BackColor = System.Drawing.Color.White
        Me.LabelSp256.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp256.Location = New System.Drawing.Point(172, 435)
        Me.LabelSp256.Name = "LabelSp256"
        Me.LabelSp256.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp256.TabIndex = 260
        Me.LabelSp256.Text = "LabelSp256"
        '
        'LabelSp255
        '
        Me.LabelSp255.AutoSize = True
        Me.LabelSp255.Location = New System.Drawing.Point(31, 437)
        Me.LabelSp255.Name = "LabelSp255"
        Me.LabelSp255.Size = New System.Drawing.Size(103, 16)
        Me.LabelSp255.TabIndex = 259
        Me.LabelSp255.Text = "GetVolumeSerial"
        '
        'LabelSp254
        '
        Me.LabelSp254.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp254.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp254.Location = New System.Drawing.Point(10, 387)
        Me.LabelSp254.Name = "LabelSp254"
        Me.LabelSp254.Size = New System.Drawing.Size(412, 20)
        Me.LabelSp254.TabIndex = 258
        Me.LabelSp254.Text = "SecurityManager"
        '
        'LabelSp253
        '
        Me.LabelSp253.BackColor = System.Drawing.Color.White
        Me.LabelSp253.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp253.Location = New System.Drawing.Point(172, 413)
        Me.LabelSp253.Name = "LabelSp253"
        Me.LabelSp253.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp253.TabIndex = 257
        Me.LabelSp253.Text = "LabelSp253"
        '
        'LabelSp252
        '
        Me.LabelSp252.AutoSize = True
        Me.LabelSp252.Location = New System.Drawing.Point(31, 413)
        Me.LabelSp252.Name = "LabelSp252"
        Me.LabelSp252.Size = New System.Drawing.Size(94, 16)
        Me.LabelSp252.TabIndex = 256
        Me.LabelSp252.Text = "GetProcessorId"
        '
        'LabelSp251
        '
        Me.LabelSp251.AutoSize = True
        Me.LabelSp251.BackColor = System.Drawing.Color.White
        Me.LabelSp251.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp251.Location = New System.Drawing.Point(172, 335)
        Me.LabelSp251.Name = "LabelSp251"
        Me.LabelSp251.Size = New System.Drawing.Size(76, 18)
        Me.LabelSp251.TabIndex = 254
        Me.LabelSp251.Text = "LabelSp251"
        '
        'LabelSp250
        '
        Me.LabelSp250.AutoSize = True
        Me.LabelSp250.BackColor = System.Drawing.Color.White
        Me.LabelSp250.ForeColor = System.Drawing.Color.Blue
        Me.LabelSp250.Location = New System.Drawing.Point(172, 266)
        Me.LabelSp250.Name = "LabelSp250"
        Me.LabelSp250.Size = New System.Drawing.Size(74, 16)
        Me.LabelSp250.TabIndex = 208
        Me.LabelSp250.Text = "LabelSp250"
        '
        'LabelSp249
        '
        Me.LabelSp249.AutoSize = True
        Me.LabelSp249.Location = New System.Drawing.Point(31, 267)
        Me.LabelSp249.Name = "LabelSp249"
        Me.LabelSp249.Size = New System.Drawing.Size(101, 16)
        Me.LabelSp249.TabIndex = 207
        Me.LabelSp249.Text = "Install Date File:"
        '
        'TxtBox6
        '
        Me.TxtBox6.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox6.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox6.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtBox6.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox6.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox6.Location = New System.Drawing.Point(172, 287)
        Me.TxtBox6.Multiline = True
        Me.TxtBox6.Name = "TxtBox6"
        Me.TxtBox6.ReadOnly = True
        Me.TxtBox6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox6.Size = New System.Drawing.Size(290, 45)
        Me.TxtBox6.TabIndex = 206
        '
        'TxtBox5
        '
        Me.TxtBox5.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox5.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox5.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtBox5.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox5.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox5.Location = New System.Drawing.Point(172, 205)
        Me.TxtBox5.Multiline = True
        Me.TxtBox5.Name = "TxtBox5"
        Me.TxtBox5.ReadOnly = True
        Me.TxtBox5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox5.Size = New System.Drawing.Size(290, 45)
        Me.TxtBox5.TabIndex = 205
        '
        'LabelSp248
        '
        Me.LabelSp248.AutoSize = True
        Me.LabelSp248.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp248.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp248.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelSp248.Location = New System.Drawing.Point(31, 159)
        Me.LabelSp248.MouseAnimated = True
        Me.LabelSp248.Name = "LabelSp248"
        Me.LabelSp248.Size = New System.Drawing.Size(165, 16)
        Me.LabelSp248.TabIndex = 201
        Me.LabelSp248.Text = "CurrentUserApplicationData"
        Me.LabelSp248.TextPaintCustom = True
        '
        'LabelSp239
        '
        Me.LabelSp239.BackColor = System.Drawing.Color.White
        Me.LabelSp239.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp239.Location = New System.Drawing.Point(172, 72)
        Me.LabelSp239.Name = "LabelSp239"
        Me.LabelSp239.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp239.TabIndex = 166
        Me.LabelSp239.Text = "LabelSp239"
        '
        'LabelSp240
        '
        Me.LabelSp240.AutoSize = True
        Me.LabelSp240.Location = New System.Drawing.Point(31, 73)
        Me.LabelSp240.Name = "LabelSp240"
        Me.LabelSp240.Size = New System.Drawing.Size(74, 16)
        Me.LabelSp240.TabIndex = 165
        Me.LabelSp240.Text = "solar_serial"
        '
        'LabelSp247
        '
        Me.LabelSp247.AutoSize = True
        Me.LabelSp247.BackColor = System.Drawing.Color.White
        Me.LabelSp247.ForeColor = System.Drawing.Color.Blue
        Me.LabelSp247.Location = New System.Drawing.Point(172, 182)
        Me.LabelSp247.Name = "LabelSp247"
        Me.LabelSp247.Size = New System.Drawing.Size(74, 16)
        Me.LabelSp247.TabIndex = 200
        Me.LabelSp247.Text = "LabelSp247"
        '
        'LabelSp246
        '
        Me.LabelSp246.AutoSize = True
        Me.LabelSp246.Location = New System.Drawing.Point(31, 184)
        Me.LabelSp246.Name = "LabelSp246"
        Me.LabelSp246.Size = New System.Drawing.Size(88, 16)
        Me.LabelSp246.TabIndex = 199
        Me.LabelSp246.Text = "LicenseName:"
        '
        'LabelSp245
        '
        Me.LabelSp245.BackColor = System.Drawing.Color.White
        Me.LabelSp245.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp245.Location = New System.Drawing.Point(172, 29)
        Me.LabelSp245.Name = "LabelSp245"
        Me.LabelSp245.Size = New System.Drawing.Size(290, 20)
        Me.LabelSp245.TabIndex = 198
        Me.LabelSp245.Text = "LabelSp245"
        '
        'LabelSp244
        '
        Me.LabelSp244.AutoSize = True
        Me.LabelSp244.Location = New System.Drawing.Point(31, 29)
        Me.LabelSp244.Name = "LabelSp244"
        Me.LabelSp244.Size = New System.Drawing.Size(69, 16)
        Me.LabelSp244.TabIndex = 197
        Me.LabelSp244.Text = "Unlock Key"
        '
        'LabelSp243
        '
        Me.LabelSp243.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp243.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp243.Location = New System.Drawing.Point(10, 5)
        Me.LabelSp243.Name = "LabelSp243"
        Me.LabelSp243.Size = New System.Drawing.Size(452, 20)
        Me.LabelSp243.TabIndex = 196
        Me.LabelSp243.Text = "Software Activation"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LabelSp300)
        Me.TabPage2.Controls.Add(Me.LabelSp301)
        Me.TabPage2.Controls.Add(Me.LabelSp297)
        Me.TabPage2.Controls.Add(Me.LabelSp298)
        Me.TabPage2.Controls.Add(Me.LabelSp299)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1170, 563)
        Me.TabPage2.TabIndex = 8
        Me.TabPage2.Text = "Others"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'LabelSp297
        '
        Me.LabelSp297.BackColor = System.Drawing.Color.White
        Me.LabelSp297.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp297.Location = New System.Drawing.Point(173, 40)
        Me.LabelSp297.Name = "LabelSp297"
        Me.LabelSp297.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp297.TabIndex = 200
        Me.LabelSp297.Text = "LabelSp297"
        '
        'LabelSp298
        '
        Me.LabelSp298.AutoSize = True
        Me.LabelSp298.Location = New System.Drawing.Point(43, 40)
        Me.LabelSp298.Name = "LabelSp298"
        Me.LabelSp298.Size = New System.Drawing.Size(110, 16)
        Me.LabelSp298.TabIndex = 199
        Me.LabelSp298.Text = "Phone (e.g. Land)"
        '
        'LabelSp299
        '
        Me.LabelSp299.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp299.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp299.Location = New System.Drawing.Point(22, 16)
        Me.LabelSp299.Name = "LabelSp299"
        Me.LabelSp299.Size = New System.Drawing.Size(300, 20)
        Me.LabelSp299.TabIndex = 198
        Me.LabelSp299.Text = "Phone #"
        '
        'tabPgBusinessData
        '
        Me.tabPgBusinessData.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabPgBusinessData.Controls.Add(Me.GrpBox_oSQL)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp147)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp148)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp145)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp146)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp144)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp142)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp143)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp140)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp141)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp136)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp137)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp138)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp139)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp135)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp133)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp134)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp131)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp132)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp128)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp129)
        Me.tabPgBusinessData.Controls.Add(Me.LabelSp130)
        Me.tabPgBusinessData.Controls.Add(Me.IsInitiated)
        Me.tabPgBusinessData.Controls.Add(Me.IsServer)
        Me.tabPgBusinessData.Location = New System.Drawing.Point(4, 39)
        Me.tabPgBusinessData.Name = "tabPgBusinessData"
        Me.tabPgBusinessData.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgBusinessData.Size = New System.Drawing.Size(1178, 592)
        Me.tabPgBusinessData.TabIndex = 2
        Me.tabPgBusinessData.Text = "BusinessData"
        '
        'GrpBox_oSQL
        '
        Me.GrpBox_oSQL.BackColorOfGp = System.Drawing.Color.Empty
        Me.GrpBox_oSQL.Controls.Add(Me.TcpIpFileExist)
        Me.GrpBox_oSQL.Controls.Add(Me.isCatalogMultiUser)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp292)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp295)
        Me.GrpBox_oSQL.Controls.Add(Me.IsExist)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp294)
        Me.GrpBox_oSQL.Controls.Add(Me.LstView5)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp281)
        Me.GrpBox_oSQL.Controls.Add(Me.isCurrentDbUpdated)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp287)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp282)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp283)
        Me.GrpBox_oSQL.Controls.Add(Me.isCatalogDbUpdated)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp284)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp291)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp285)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp290)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp286)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp289)
        Me.GrpBox_oSQL.Controls.Add(Me.LabelSp288)
        Me.GrpBox_oSQL.FillColor.FillColor = System.Drawing.Color.Empty
        Me.GrpBox_oSQL.GrpOptions.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.GrpBox_oSQL.GrpOptions.CaptionColor = System.Drawing.Color.Firebrick
        Me.GrpBox_oSQL.GrpOptions.FillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GrpBox_oSQL.GrpOptions.FillColor.FillColorA = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GrpBox_oSQL.GrpOptions.FillColor.FillColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GrpBox_oSQL.GrpOptions.FillColor.FillColorC = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GrpBox_oSQL.GrpOptions.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.GrpBox_oSQL.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        NewBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Gray, System.Drawing.Color.Black}
        NewBlendItems1.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        Me.GrpBox_oSQL.GrpOptions.FillColorDisabled.FillColorBlend = NewBlendItems1
        Me.GrpBox_oSQL.GrpOptions.FillColorDisabled.FocalPoints = NewFocalPoints1
        Me.GrpBox_oSQL.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.GrpBox_oSQL.Location = New System.Drawing.Point(391, 10)
        Me.GrpBox_oSQL.Name = "GrpBox_oSQL"
        Me.GrpBox_oSQL.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.GrpBox_oSQL.Size = New System.Drawing.Size(369, 572)
        Me.GrpBox_oSQL.TabIndex = 185
        Me.GrpBox_oSQL.TabStop = False
        Me.GrpBox_oSQL.Text = "SQL Server Database    [MetaData.BakFileInfo]"
        '
        'TcpIpFileExist
        '
        Me.TcpIpFileExist.BackColor = System.Drawing.Color.Transparent
        Me.TcpIpFileExist.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TcpIpFileExist.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.TcpIpFileExist.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.TcpIpFileExist.Enabled = False
        Me.TcpIpFileExist.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TcpIpFileExist.Location = New System.Drawing.Point(184, 258)
        Me.TcpIpFileExist.Name = "TcpIpFileExist"
        Me.TcpIpFileExist.Size = New System.Drawing.Size(159, 20)
        Me.TcpIpFileExist.TabIndex = 204
        Me.TcpIpFileExist.Text = "TcpIpFileExist"
        Me.TcpIpFileExist.TextForNormal = "TcpIpFileExist"
        Me.TcpIpFileExist.UseVisualStyleBackColor = False
        '
        'isCatalogMultiUser
        '
        Me.isCatalogMultiUser.BackColor = System.Drawing.Color.Transparent
        Me.isCatalogMultiUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.isCatalogMultiUser.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.isCatalogMultiUser.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.isCatalogMultiUser.Enabled = False
        Me.isCatalogMultiUser.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCatalogMultiUser.Location = New System.Drawing.Point(184, 238)
        Me.isCatalogMultiUser.Name = "isCatalogMultiUser"
        Me.isCatalogMultiUser.Size = New System.Drawing.Size(159, 20)
        Me.isCatalogMultiUser.TabIndex = 203
        Me.isCatalogMultiUser.Text = "IsCatalog MULTI-USER"
        Me.isCatalogMultiUser.TextForNormal = "IsCatalog MULTI-USER"
        Me.isCatalogMultiUser.UseVisualStyleBackColor = False
        '
        'LabelSp292
        '
        Me.LabelSp292.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp292.Divider.Gap = 5
        Me.LabelSp292.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp292.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelSp292.Location = New System.Drawing.Point(17, 283)
        Me.LabelSp292.Name = "LabelSp292"
        Me.LabelSp292.Size = New System.Drawing.Size(325, 15)
        Me.LabelSp292.TabIndex = 202
        Me.LabelSp292.Text = "Business Database(s)"
        '
        'LabelSp295
        '
        Me.LabelSp295.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp295.Divider.Gap = 5
        Me.LabelSp295.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp295.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelSp295.Location = New System.Drawing.Point(22, 177)
        Me.LabelSp295.Name = "LabelSp295"
        Me.LabelSp295.Size = New System.Drawing.Size(325, 15)
        Me.LabelSp295.TabIndex = 201
        Me.LabelSp295.Text = "Catalog"
        '
        'IsExist
        '
        Me.IsExist.BackColor = System.Drawing.Color.Transparent
        Me.IsExist.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsExist.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsExist.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsExist.Enabled = False
        Me.IsExist.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsExist.Location = New System.Drawing.Point(183, 116)
        Me.IsExist.Name = "IsExist"
        Me.IsExist.Size = New System.Drawing.Size(159, 20)
        Me.IsExist.TabIndex = 200
        Me.IsExist.Text = "IsExist"
        Me.IsExist.TextForNormal = "IsExist"
        Me.IsExist.UseVisualStyleBackColor = False
        '
        'LabelSp294
        '
        Me.LabelSp294.AutoSize = True
        Me.LabelSp294.Location = New System.Drawing.Point(17, 332)
        Me.LabelSp294.Name = "LabelSp294"
        Me.LabelSp294.Size = New System.Drawing.Size(120, 16)
        Me.LabelSp294.TabIndex = 199
        Me.LabelSp294.Text = "CompanyDatabases"
        '
        'LstView5
        '
        Me.LstView5.AutoFillWidth = False
        Me.LstView5.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.LstView5.FullRowSelect = True
        Me.LstView5.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LstView5.HeaderForeColor = System.Drawing.Color.DarkRed
        Me.LstView5.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView5.HideSelection = False
        Me.LstView5.HighlighterColor = System.Drawing.Color.LemonChiffon
        Me.LstView5.Location = New System.Drawing.Point(147, 332)
        Me.LstView5.Name = "LstView5"
        Me.LstView5.Size = New System.Drawing.Size(196, 228)
        Me.LstView5.TabIndex = 198
        Me.LstView5.UseCompatibleStateImageBehavior = False
        Me.LstView5.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Database"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Updated"
        Me.ColumnHeader6.Width = 70
        '
        'LabelSp281
        '
        Me.LabelSp281.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp281.Divider.Gap = 5
        Me.LabelSp281.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp281.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelSp281.Location = New System.Drawing.Point(17, 54)
        Me.LabelSp281.Name = "LabelSp281"
        Me.LabelSp281.Size = New System.Drawing.Size(325, 15)
        Me.LabelSp281.TabIndex = 169
        Me.LabelSp281.Text = "MetaData.BakFileInfo"
        '
        'isCurrentDbUpdated
        '
        Me.isCurrentDbUpdated.BackColor = System.Drawing.Color.Transparent
        Me.isCurrentDbUpdated.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.isCurrentDbUpdated.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.isCurrentDbUpdated.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.isCurrentDbUpdated.Enabled = False
        Me.isCurrentDbUpdated.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCurrentDbUpdated.Location = New System.Drawing.Point(17, 306)
        Me.isCurrentDbUpdated.Name = "isCurrentDbUpdated"
        Me.isCurrentDbUpdated.Size = New System.Drawing.Size(159, 20)
        Me.isCurrentDbUpdated.TabIndex = 184
        Me.isCurrentDbUpdated.Text = "IsCurrentDbUpdated"
        Me.isCurrentDbUpdated.TextForNormal = "IsCurrentDbUpdated"
        Me.isCurrentDbUpdated.UseVisualStyleBackColor = False
        '
        'LabelSp287
        '
        Me.LabelSp287.BackColor = System.Drawing.Color.White
        Me.LabelSp287.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp287.Location = New System.Drawing.Point(184, 71)
        Me.LabelSp287.Name = "LabelSp287"
        Me.LabelSp287.Size = New System.Drawing.Size(159, 20)
        Me.LabelSp287.TabIndex = 175
        Me.LabelSp287.Text = "LabelSp287"
        '
        'LabelSp282
        '
        Me.LabelSp282.AutoSize = True
        Me.LabelSp282.Location = New System.Drawing.Point(50, 198)
        Me.LabelSp282.Name = "LabelSp282"
        Me.LabelSp282.Size = New System.Drawing.Size(73, 16)
        Me.LabelSp282.TabIndex = 170
        Me.LabelSp282.Text = "Updated on"
        Me.LabelSp282.Tooltip.ModeOn = True
        Me.LabelSp282.Tooltip.Text = "CatalogLastUpdated"
        Me.LabelSp282.TooltipOn = True
        Me.LabelSp282.TooltipText = "CatalogLastUpdated"
        '
        'LabelSp283
        '
        Me.LabelSp283.BackColor = System.Drawing.Color.White
        Me.LabelSp283.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp283.Location = New System.Drawing.Point(184, 196)
        Me.LabelSp283.Name = "LabelSp283"
        Me.LabelSp283.Size = New System.Drawing.Size(159, 20)
        Me.LabelSp283.TabIndex = 171
        Me.LabelSp283.Text = "LabelSp283"
        Me.LabelSp283.Tooltip.ModeOn = True
        Me.LabelSp283.Tooltip.Text = "Recoreded LastWriteDate in hisab (Catalog)"
        Me.LabelSp283.TooltipOn = True
        Me.LabelSp283.TooltipText = "Recoreded LastWriteDate in hisab (Catalog)"
        '
        'isCatalogDbUpdated
        '
        Me.isCatalogDbUpdated.BackColor = System.Drawing.Color.Transparent
        Me.isCatalogDbUpdated.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.isCatalogDbUpdated.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.isCatalogDbUpdated.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.isCatalogDbUpdated.Enabled = False
        Me.isCatalogDbUpdated.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCatalogDbUpdated.Location = New System.Drawing.Point(184, 219)
        Me.isCatalogDbUpdated.Name = "isCatalogDbUpdated"
        Me.isCatalogDbUpdated.Size = New System.Drawing.Size(159, 20)
        Me.isCatalogDbUpdated.TabIndex = 181
        Me.isCatalogDbUpdated.Text = "IsCatalogUpdated"
        Me.isCatalogDbUpdated.TextForNormal = "IsCatalogUpdated"
        Me.isCatalogDbUpdated.UseVisualStyleBackColor = False
        '
        'LabelSp284
        '
        Me.LabelSp284.AutoSize = True
        Me.LabelSp284.Location = New System.Drawing.Point(50, 93)
        Me.LabelSp284.Name = "LabelSp284"
        Me.LabelSp284.Size = New System.Drawing.Size(41, 16)
        Me.LabelSp284.TabIndex = 172
        Me.LabelSp284.Text = "Name"
        '
        'LabelSp291
        '
        Me.LabelSp291.BackColor = System.Drawing.Color.White
        Me.LabelSp291.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp291.Location = New System.Drawing.Point(184, 137)
        Me.LabelSp291.Name = "LabelSp291"
        Me.LabelSp291.Size = New System.Drawing.Size(159, 20)
        Me.LabelSp291.TabIndex = 179
        Me.LabelSp291.Text = "LabelSp291"
        Me.LabelSp291.Tooltip.ModeOn = True
        Me.LabelSp291.Tooltip.Text = "LastWriteDate of hisab.bak"
        Me.LabelSp291.TooltipOn = True
        Me.LabelSp291.TooltipText = "LastWriteDate of hisab.bak"
        '
        'LabelSp285
        '
        Me.LabelSp285.BackColor = System.Drawing.Color.White
        Me.LabelSp285.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp285.Location = New System.Drawing.Point(184, 93)
        Me.LabelSp285.Name = "LabelSp285"
        Me.LabelSp285.Size = New System.Drawing.Size(159, 20)
        Me.LabelSp285.TabIndex = 173
        Me.LabelSp285.Text = "LabelSp285"
        '
        'LabelSp290
        '
        Me.LabelSp290.AutoSize = True
        Me.LabelSp290.Location = New System.Drawing.Point(50, 137)
        Me.LabelSp290.Name = "LabelSp290"
        Me.LabelSp290.Size = New System.Drawing.Size(88, 16)
        Me.LabelSp290.TabIndex = 178
        Me.LabelSp290.Text = "LastWriteDate"
        '
        'LabelSp286
        '
        Me.LabelSp286.AutoSize = True
        Me.LabelSp286.Location = New System.Drawing.Point(50, 71)
        Me.LabelSp286.Name = "LabelSp286"
        Me.LabelSp286.Size = New System.Drawing.Size(33, 16)
        Me.LabelSp286.TabIndex = 174
        Me.LabelSp286.Text = "Path"
        '
        'LabelSp289
        '
        Me.LabelSp289.BackColor = System.Drawing.Color.White
        Me.LabelSp289.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp289.Location = New System.Drawing.Point(184, 29)
        Me.LabelSp289.Name = "LabelSp289"
        Me.LabelSp289.Size = New System.Drawing.Size(159, 20)
        Me.LabelSp289.TabIndex = 177
        Me.LabelSp289.Text = "LabelSp289"
        '
        'LabelSp288
        '
        Me.LabelSp288.AutoSize = True
        Me.LabelSp288.Location = New System.Drawing.Point(17, 29)
        Me.LabelSp288.Name = "LabelSp288"
        Me.LabelSp288.Size = New System.Drawing.Size(73, 16)
        Me.LabelSp288.TabIndex = 176
        Me.LabelSp288.Text = "TableName"
        '
        'LabelSp147
        '
        Me.LabelSp147.BackColor = System.Drawing.Color.White
        Me.LabelSp147.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp147.Location = New System.Drawing.Point(133, 374)
        Me.LabelSp147.Name = "LabelSp147"
        Me.LabelSp147.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp147.TabIndex = 186
        Me.LabelSp147.Text = "LabelSp147"
        '
        'LabelSp148
        '
        Me.LabelSp148.AutoSize = True
        Me.LabelSp148.Location = New System.Drawing.Point(26, 374)
        Me.LabelSp148.Name = "LabelSp148"
        Me.LabelSp148.Size = New System.Drawing.Size(97, 16)
        Me.LabelSp148.TabIndex = 185
        Me.LabelSp148.Text = "PeriodDateField"
        '
        'LabelSp145
        '
        Me.LabelSp145.BackColor = System.Drawing.Color.White
        Me.LabelSp145.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp145.Location = New System.Drawing.Point(133, 352)
        Me.LabelSp145.Name = "LabelSp145"
        Me.LabelSp145.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp145.TabIndex = 184
        Me.LabelSp145.Text = "LabelSp145"
        '
        'LabelSp146
        '
        Me.LabelSp146.AutoSize = True
        Me.LabelSp146.Location = New System.Drawing.Point(26, 352)
        Me.LabelSp146.Name = "LabelSp146"
        Me.LabelSp146.Size = New System.Drawing.Size(76, 16)
        Me.LabelSp146.TabIndex = 183
        Me.LabelSp146.Text = "PeriodTable"
        '
        'LabelSp144
        '
        Me.LabelSp144.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp144.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp144.Location = New System.Drawing.Point(5, 330)
        Me.LabelSp144.Name = "LabelSp144"
        Me.LabelSp144.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp144.TabIndex = 182
        Me.LabelSp144.Text = "Periods"
        '
        'LabelSp142
        '
        Me.LabelSp142.BackColor = System.Drawing.Color.White
        Me.LabelSp142.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp142.Location = New System.Drawing.Point(133, 254)
        Me.LabelSp142.Name = "LabelSp142"
        Me.LabelSp142.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp142.TabIndex = 181
        Me.LabelSp142.Text = "LabelSp142"
        '
        'LabelSp143
        '
        Me.LabelSp143.AutoSize = True
        Me.LabelSp143.Location = New System.Drawing.Point(26, 254)
        Me.LabelSp143.Name = "LabelSp143"
        Me.LabelSp143.Size = New System.Drawing.Size(78, 16)
        Me.LabelSp143.TabIndex = 180
        Me.LabelSp143.Text = "DataFilePwd"
        '
        'LabelSp140
        '
        Me.LabelSp140.BackColor = System.Drawing.Color.White
        Me.LabelSp140.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp140.Location = New System.Drawing.Point(133, 232)
        Me.LabelSp140.Name = "LabelSp140"
        Me.LabelSp140.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp140.TabIndex = 179
        Me.LabelSp140.Text = "LabelSp140"
        '
        'LabelSp141
        '
        Me.LabelSp141.AutoSize = True
        Me.LabelSp141.Location = New System.Drawing.Point(26, 232)
        Me.LabelSp141.Name = "LabelSp141"
        Me.LabelSp141.Size = New System.Drawing.Size(59, 16)
        Me.LabelSp141.TabIndex = 178
        Me.LabelSp141.Text = "DataPath"
        '
        'LabelSp136
        '
        Me.LabelSp136.BackColor = System.Drawing.Color.White
        Me.LabelSp136.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp136.Location = New System.Drawing.Point(133, 188)
        Me.LabelSp136.Name = "LabelSp136"
        Me.LabelSp136.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp136.TabIndex = 177
        Me.LabelSp136.Text = "LabelSp136"
        '
        'LabelSp137
        '
        Me.LabelSp137.AutoSize = True
        Me.LabelSp137.Location = New System.Drawing.Point(26, 188)
        Me.LabelSp137.Name = "LabelSp137"
        Me.LabelSp137.Size = New System.Drawing.Size(89, 16)
        Me.LabelSp137.TabIndex = 176
        Me.LabelSp137.Text = "DataBaseType"
        '
        'LabelSp138
        '
        Me.LabelSp138.BackColor = System.Drawing.Color.White
        Me.LabelSp138.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp138.Location = New System.Drawing.Point(133, 210)
        Me.LabelSp138.Name = "LabelSp138"
        Me.LabelSp138.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp138.TabIndex = 175
        Me.LabelSp138.Text = "LabelSp138"
        '
        'LabelSp139
        '
        Me.LabelSp139.AutoSize = True
        Me.LabelSp139.Location = New System.Drawing.Point(26, 210)
        Me.LabelSp139.Name = "LabelSp139"
        Me.LabelSp139.Size = New System.Drawing.Size(87, 16)
        Me.LabelSp139.TabIndex = 174
        Me.LabelSp139.Text = "DataFileName"
        '
        'LabelSp135
        '
        Me.LabelSp135.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp135.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp135.Location = New System.Drawing.Point(5, 165)
        Me.LabelSp135.Name = "LabelSp135"
        Me.LabelSp135.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp135.TabIndex = 173
        Me.LabelSp135.Text = "Master.Data"
        '
        'LabelSp133
        '
        Me.LabelSp133.BackColor = System.Drawing.Color.White
        Me.LabelSp133.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp133.Location = New System.Drawing.Point(133, 76)
        Me.LabelSp133.Name = "LabelSp133"
        Me.LabelSp133.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp133.TabIndex = 172
        Me.LabelSp133.Text = "LabelSp133"
        '
        'LabelSp134
        '
        Me.LabelSp134.AutoSize = True
        Me.LabelSp134.Location = New System.Drawing.Point(26, 76)
        Me.LabelSp134.Name = "LabelSp134"
        Me.LabelSp134.Size = New System.Drawing.Size(72, 16)
        Me.LabelSp134.TabIndex = 171
        Me.LabelSp134.Text = "DataServer"
        '
        'LabelSp131
        '
        Me.LabelSp131.BackColor = System.Drawing.Color.White
        Me.LabelSp131.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp131.Location = New System.Drawing.Point(133, 55)
        Me.LabelSp131.Name = "LabelSp131"
        Me.LabelSp131.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp131.TabIndex = 170
        Me.LabelSp131.Text = "LabelSp131"
        '
        'LabelSp132
        '
        Me.LabelSp132.AutoSize = True
        Me.LabelSp132.Location = New System.Drawing.Point(26, 55)
        Me.LabelSp132.Name = "LabelSp132"
        Me.LabelSp132.Size = New System.Drawing.Size(77, 16)
        Me.LabelSp132.TabIndex = 169
        Me.LabelSp132.Text = "DataCatalog"
        '
        'LabelSp128
        '
        Me.LabelSp128.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp128.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp128.Location = New System.Drawing.Point(5, 10)
        Me.LabelSp128.Name = "LabelSp128"
        Me.LabelSp128.Size = New System.Drawing.Size(277, 20)
        Me.LabelSp128.TabIndex = 168
        Me.LabelSp128.Text = "Master"
        '
        'LabelSp129
        '
        Me.LabelSp129.BackColor = System.Drawing.Color.White
        Me.LabelSp129.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp129.Location = New System.Drawing.Point(133, 34)
        Me.LabelSp129.Name = "LabelSp129"
        Me.LabelSp129.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp129.TabIndex = 167
        Me.LabelSp129.Text = "LabelSp129"
        '
        'LabelSp130
        '
        Me.LabelSp130.AutoSize = True
        Me.LabelSp130.Location = New System.Drawing.Point(26, 34)
        Me.LabelSp130.Name = "LabelSp130"
        Me.LabelSp130.Size = New System.Drawing.Size(88, 16)
        Me.LabelSp130.TabIndex = 166
        Me.LabelSp130.Text = "DataBaseDesc"
        '
        'IsInitiated
        '
        Me.IsInitiated.BackColor = System.Drawing.Color.Transparent
        Me.IsInitiated.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsInitiated.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsInitiated.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsInitiated.Enabled = False
        Me.IsInitiated.Location = New System.Drawing.Point(26, 536)
        Me.IsInitiated.Name = "IsInitiated"
        Me.IsInitiated.Size = New System.Drawing.Size(162, 20)
        Me.IsInitiated.TabIndex = 165
        Me.IsInitiated.Text = "IsInitiated"
        Me.IsInitiated.TextForNormal = "IsInitiated"
        Me.IsInitiated.UseVisualStyleBackColor = False
        '
        'IsServer
        '
        Me.IsServer.BackColor = System.Drawing.Color.Transparent
        Me.IsServer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsServer.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsServer.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsServer.Enabled = False
        Me.IsServer.Location = New System.Drawing.Point(26, 562)
        Me.IsServer.Name = "IsServer"
        Me.IsServer.Size = New System.Drawing.Size(162, 20)
        Me.IsServer.TabIndex = 164
        Me.IsServer.Text = "IsServer"
        Me.IsServer.TextForNormal = "IsServer"
        Me.IsServer.UseVisualStyleBackColor = False
        '
        'TabDataMaster
        '
        Me.TabDataMaster.Controls.Add(Me.LabelSp157)
        Me.TabDataMaster.Controls.Add(Me.LabelSp156)
        Me.TabDataMaster.Controls.Add(Me.LabelSp155)
        Me.TabDataMaster.Controls.Add(Me.IsBusinessDb)
        Me.TabDataMaster.Controls.Add(Me.LabelSp153)
        Me.TabDataMaster.Controls.Add(Me.LabelSp154)
        Me.TabDataMaster.Controls.Add(Me.LabelSp151)
        Me.TabDataMaster.Controls.Add(Me.LabelSp152)
        Me.TabDataMaster.Controls.Add(Me.LabelSp149)
        Me.TabDataMaster.Controls.Add(Me.LabelSp150)
        Me.TabDataMaster.Location = New System.Drawing.Point(4, 39)
        Me.TabDataMaster.Name = "TabDataMaster"
        Me.TabDataMaster.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDataMaster.Size = New System.Drawing.Size(1178, 592)
        Me.TabDataMaster.TabIndex = 3
        Me.TabDataMaster.Text = "DataMaster"
        Me.TabDataMaster.UseVisualStyleBackColor = True
        '
        'LabelSp157
        '
        Me.LabelSp157.AutoSize = True
        Me.LabelSp157.Blinking.BlinkingOn = True
        Me.LabelSp157.Blinking.ForeColor = System.Drawing.Color.Red
        Me.LabelSp157.Blinking.ForeColorApply = True
        Me.LabelSp157.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp157.ForeColor = System.Drawing.Color.Red
        Me.LabelSp157.Location = New System.Drawing.Point(169, 10)
        Me.LabelSp157.Name = "LabelSp157"
        Me.LabelSp157.Size = New System.Drawing.Size(83, 16)
        Me.LabelSp157.TabIndex = 187
        Me.LabelSp157.Text = ":  (Current)"
        '
        'LabelSp156
        '
        Me.LabelSp156.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp156.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp156.Location = New System.Drawing.Point(590, 10)
        Me.LabelSp156.Name = "LabelSp156"
        Me.LabelSp156.Size = New System.Drawing.Size(554, 20)
        Me.LabelSp156.TabIndex = 183
        Me.LabelSp156.Text = "BusinessDatabaseType :  MDB"
        Me.LabelSp156.Visible = False
        '
        'LabelSp155
        '
        Me.LabelSp155.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp155.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp155.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelSp155.Location = New System.Drawing.Point(5, 10)
        Me.LabelSp155.Name = "LabelSp155"
        Me.LabelSp155.Size = New System.Drawing.Size(554, 20)
        Me.LabelSp155.TabIndex = 182
        Me.LabelSp155.Text = "BusinessDatabaseType : "
        '
        'IsBusinessDb
        '
        Me.IsBusinessDb.BackColor = System.Drawing.Color.Transparent
        Me.IsBusinessDb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsBusinessDb.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsBusinessDb.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsBusinessDb.Enabled = False
        Me.IsBusinessDb.Location = New System.Drawing.Point(164, 161)
        Me.IsBusinessDb.Name = "IsBusinessDb"
        Me.IsBusinessDb.Size = New System.Drawing.Size(150, 20)
        Me.IsBusinessDb.TabIndex = 181
        Me.IsBusinessDb.Text = "IsBusinessDb"
        Me.IsBusinessDb.TextForNormal = "IsBusinessDb"
        Me.IsBusinessDb.UseVisualStyleBackColor = False
        '
        'LabelSp153
        '
        Me.LabelSp153.BackColor = System.Drawing.Color.White
        Me.LabelSp153.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp153.Location = New System.Drawing.Point(165, 138)
        Me.LabelSp153.Name = "LabelSp153"
        Me.LabelSp153.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp153.TabIndex = 118
        Me.LabelSp153.Text = "LabelSp153"
        '
        'LabelSp154
        '
        Me.LabelSp154.AutoSize = True
        Me.LabelSp154.Location = New System.Drawing.Point(26, 138)
        Me.LabelSp154.Name = "LabelSp154"
        Me.LabelSp154.Size = New System.Drawing.Size(54, 16)
        Me.LabelSp154.TabIndex = 117
        Me.LabelSp154.Text = "DataVer"
        '
        'LabelSp151
        '
        Me.LabelSp151.BackColor = System.Drawing.Color.White
        Me.LabelSp151.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp151.Location = New System.Drawing.Point(165, 96)
        Me.LabelSp151.Name = "LabelSp151"
        Me.LabelSp151.Size = New System.Drawing.Size(394, 40)
        Me.LabelSp151.TabIndex = 116
        Me.LabelSp151.Text = "LabelSp151"
        '
        'LabelSp152
        '
        Me.LabelSp152.AutoSize = True
        Me.LabelSp152.Location = New System.Drawing.Point(26, 97)
        Me.LabelSp152.Name = "LabelSp152"
        Me.LabelSp152.Size = New System.Drawing.Size(110, 16)
        Me.LabelSp152.TabIndex = 115
        Me.LabelSp152.Text = "MasterConnString"
        '
        'LabelSp149
        '
        Me.LabelSp149.BackColor = System.Drawing.Color.White
        Me.LabelSp149.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp149.Location = New System.Drawing.Point(165, 34)
        Me.LabelSp149.Name = "LabelSp149"
        Me.LabelSp149.Size = New System.Drawing.Size(394, 60)
        Me.LabelSp149.TabIndex = 114
        Me.LabelSp149.Text = "LabelSp149"
        '
        'LabelSp150
        '
        Me.LabelSp150.AutoSize = True
        Me.LabelSp150.Location = New System.Drawing.Point(26, 34)
        Me.LabelSp150.Name = "LabelSp150"
        Me.LabelSp150.Size = New System.Drawing.Size(131, 16)
        Me.LabelSp150.TabIndex = 113
        Me.LabelSp150.Text = "DataConnectionString"
        '
        'TabConfig
        '
        Me.TabConfig.Controls.Add(Me.SupportFormClose)
        Me.TabConfig.Controls.Add(Me.Panel7)
        Me.TabConfig.Controls.Add(Me.LabelSp102)
        Me.TabConfig.Controls.Add(Me.SupportLogin)
        Me.TabConfig.Controls.Add(Me.SupportCompanyOpen)
        Me.TabConfig.Controls.Add(Me.LabelSp101)
        Me.TabConfig.Controls.Add(Me.LabelSp99)
        Me.TabConfig.Controls.Add(Me.LabelSp100)
        Me.TabConfig.Controls.Add(Me.LabelSp97)
        Me.TabConfig.Controls.Add(Me.LabelSp98)
        Me.TabConfig.Controls.Add(Me.LabelSp95)
        Me.TabConfig.Controls.Add(Me.LabelSp96)
        Me.TabConfig.Controls.Add(Me.LabelSp93)
        Me.TabConfig.Controls.Add(Me.LabelSp94)
        Me.TabConfig.Controls.Add(Me.LabelSp91)
        Me.TabConfig.Controls.Add(Me.LabelSp92)
        Me.TabConfig.Controls.Add(Me.LabelSp89)
        Me.TabConfig.Controls.Add(Me.LabelSp90)
        Me.TabConfig.Controls.Add(Me.LabelSp87)
        Me.TabConfig.Controls.Add(Me.LabelSp88)
        Me.TabConfig.Controls.Add(Me.LabelSp86)
        Me.TabConfig.Controls.Add(Me.LabelSp84)
        Me.TabConfig.Controls.Add(Me.LabelSp85)
        Me.TabConfig.Controls.Add(Me.LabelSp82)
        Me.TabConfig.Controls.Add(Me.LabelSp83)
        Me.TabConfig.Controls.Add(Me.LabelSp81)
        Me.TabConfig.Controls.Add(Me.LabelSp79)
        Me.TabConfig.Controls.Add(Me.LabelSp80)
        Me.TabConfig.Controls.Add(Me.LabelSp77)
        Me.TabConfig.Controls.Add(Me.LabelSp78)
        Me.TabConfig.Controls.Add(Me.LabelSp75)
        Me.TabConfig.Controls.Add(Me.LabelSp76)
        Me.TabConfig.Controls.Add(Me.LabelSp74)
        Me.TabConfig.Controls.Add(Me.LabelSp72)
        Me.TabConfig.Controls.Add(Me.LabelSp73)
        Me.TabConfig.Controls.Add(Me.LabelSp70)
        Me.TabConfig.Controls.Add(Me.LabelSp71)
        Me.TabConfig.Controls.Add(Me.LabelSp68)
        Me.TabConfig.Controls.Add(Me.LabelSp69)
        Me.TabConfig.Controls.Add(Me.LabelSp66)
        Me.TabConfig.Controls.Add(Me.LabelSp67)
        Me.TabConfig.Controls.Add(Me.LabelSp65)
        Me.TabConfig.Controls.Add(Me.LabelSp63)
        Me.TabConfig.Controls.Add(Me.LabelSp64)
        Me.TabConfig.Controls.Add(Me.LabelSp61)
        Me.TabConfig.Controls.Add(Me.LabelSp62)
        Me.TabConfig.Controls.Add(Me.LabelSp59)
        Me.TabConfig.Controls.Add(Me.LabelSp60)
        Me.TabConfig.Controls.Add(Me.LabelSp57)
        Me.TabConfig.Controls.Add(Me.LabelSp56)
        Me.TabConfig.Controls.Add(Me.LabelSp58)
        Me.TabConfig.Location = New System.Drawing.Point(4, 39)
        Me.TabConfig.Name = "TabConfig"
        Me.TabConfig.Size = New System.Drawing.Size(1178, 592)
        Me.TabConfig.TabIndex = 4
        Me.TabConfig.Text = "Config"
        Me.TabConfig.UseVisualStyleBackColor = True
    End Sub
End Class
End Namespace
