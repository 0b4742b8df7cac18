Namespace HisabSys
Partial Class frmSystemDataView
    Inherits oFormBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.IsAdminUsrNoCoOpen.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsAdminUsrNoCoOpen.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsAdminUsrNoCoOpen.Enabled = False
        Me.IsAdminUsrNoCoOpen.Location = New System.Drawing.Point(929, 109)
        Me.IsAdminUsrNoCoOpen.Name = "IsAdminUsrNoCoOpen"
        Me.IsAdminUsrNoCoOpen.Size = New System.Drawing.Size(170, 20)
        Me.IsAdminUsrNoCoOpen.TabIndex = 227
        Me.IsAdminUsrNoCoOpen.Text = "IsAdminUsrNoCoOpen"
        Me.IsAdminUsrNoCoOpen.TextForNormal = "IsAdminUsrNoCoOpen"
        Me.IsAdminUsrNoCoOpen.UseVisualStyleBackColor = False
        Me.IsAdminUsrCoOpen.BackColor = System.Drawing.Color.Transparent
        Me.IsAdminUsrCoOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsAdminUsrCoOpen.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsAdminUsrCoOpen.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsAdminUsrCoOpen.Enabled = False
        Me.IsAdminUsrCoOpen.Location = New System.Drawing.Point(929, 83)
        Me.IsAdminUsrCoOpen.Name = "IsAdminUsrCoOpen"
        Me.IsAdminUsrCoOpen.Size = New System.Drawing.Size(170, 20)
        Me.IsAdminUsrCoOpen.TabIndex = 226
        Me.IsAdminUsrCoOpen.Text = "IsAdminUsrCoOpen"
        Me.IsAdminUsrCoOpen.TextForNormal = "IsAdminUsrCoOpen"
        Me.IsAdminUsrCoOpen.UseVisualStyleBackColor = False
        Me.IsAdminUsr.BackColor = System.Drawing.Color.Transparent
        Me.IsAdminUsr.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsAdminUsr.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsAdminUsr.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsAdminUsr.Enabled = False
        Me.IsAdminUsr.Location = New System.Drawing.Point(929, 57)
        Me.IsAdminUsr.Name = "IsAdminUsr"
        Me.IsAdminUsr.Size = New System.Drawing.Size(170, 20)
        Me.IsAdminUsr.TabIndex = 225
        Me.IsAdminUsr.Text = "IsAdminUsr"
        Me.IsAdminUsr.TextForNormal = "IsAdminUsr"
        Me.IsAdminUsr.UseVisualStyleBackColor = False
        Me.LabelSp217.Appearance = eLabelTyp.Divider
        Me.LabelSp217.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp217.Location = New System.Drawing.Point(851, 5)
        Me.LabelSp217.Name = "LabelSp217"
        Me.LabelSp217.Size = New System.Drawing.Size(303, 20)
        Me.LabelSp217.TabIndex = 224
        Me.LabelSp217.Text = "Role"
        Me.TxtBox4.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox4.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBox4.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtBox4.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox4.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox4.Location = New System.Drawing.Point(380, 321)
        Me.TxtBox4.Multiline = True
        Me.TxtBox4.Name = "TxtBox4"
        Me.TxtBox4.ReadOnly = True
        Me.TxtBox4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox4.Size = New System.Drawing.Size(446, 216)
        Me.TxtBox4.TabIndex = 223
        Me.LabelSp200.AutoSize = True
        Me.LabelSp200.Location = New System.Drawing.Point(344, 302)
        Me.LabelSp200.Name = "LabelSp200"
        Me.LabelSp200.Size = New System.Drawing.Size(60, 16)
        Me.LabelSp200.TabIndex = 222
        Me.LabelSp200.Text = "UserData"
        Me.TxtBox3.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox3.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBox3.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtBox3.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox3.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox3.Location = New System.Drawing.Point(380, 25)
        Me.TxtBox3.Multiline = True
        Me.TxtBox3.Name = "TxtBox3"
        Me.TxtBox3.ReadOnly = True
        Me.TxtBox3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox3.Size = New System.Drawing.Size(446, 230)
        Me.TxtBox3.TabIndex = 221
        Me.LabelSp201.AutoSize = True
        Me.LabelSp201.Location = New System.Drawing.Point(344, 25)
        Me.LabelSp201.Name = "LabelSp201"
        Me.LabelSp201.Size = New System.Drawing.Size(30, 16)
        Me.LabelSp201.TabIndex = 220
        Me.LabelSp201.Text = "Info"
        Me.LabelSp199.AutoSize = True
        Me.LabelSp199.Location = New System.Drawing.Point(31, 353)
        Me.LabelSp199.Name = "LabelSp199"
        Me.LabelSp199.Size = New System.Drawing.Size(109, 16)
        Me.LabelSp199.TabIndex = 219
        Me.LabelSp199.Text = "aUsrGroupControl"
        Me.LstView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.LstView4.FullRowSelect = True
        Me.LstView4.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.LstView4.HeaderForeColor = System.Drawing.Color.DarkRed
        Me.LstView4.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView4.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LstView4.HideSelection = False
        Me.LstView4.HighlighterColor = System.Drawing.Color.LemonChiffon
        Me.LstView4.Location = New System.Drawing.Point(162, 353)
        Me.LstView4.MultiSelect = False
        Me.LstView4.Name = "LstView4"
        Me.LstView4.Size = New System.Drawing.Size(153, 117)
        Me.LstView4.TabIndex = 218
        Me.LstView4.UseCompatibleStateImageBehavior = False
        Me.LstView4.View = System.Windows.Forms.View.Details
        Me.ColumnHeader4.Text = "User Group"
        Me.ColumnHeader4.Width = 149
        Me.LabelSp198.AutoSize = True
        Me.LabelSp198.Location = New System.Drawing.Point(31, 255)
        Me.LabelSp198.Name = "LabelSp198"
        Me.LabelSp198.Size = New System.Drawing.Size(68, 16)
        Me.LabelSp198.TabIndex = 217
        Me.LabelSp198.Text = "aUsrGroup"
        Me.LstView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.LstView3.FullRowSelect = True
        Me.LstView3.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.LstView3.HeaderForeColor = System.Drawing.Color.DarkRed
        Me.LstView3.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView3.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LstView3.HideSelection = False
        Me.LstView3.HighlighterColor = System.Drawing.Color.LemonChiffon
        Me.LstView3.Location = New System.Drawing.Point(162, 255)
        Me.LstView3.MultiSelect = False
        Me.LstView3.Name = "LstView3"
        Me.LstView3.Size = New System.Drawing.Size(153, 93)
        Me.LstView3.TabIndex = 216
        Me.LstView3.UseCompatibleStateImageBehavior = False
        Me.LstView3.View = System.Windows.Forms.View.Details
        Me.ColumnHeader3.Text = "User Group"
        Me.ColumnHeader3.Width = 149
        Me.IsAdminUserPresent.BackColor = System.Drawing.Color.Transparent
        Me.IsAdminUserPresent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsAdminUserPresent.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsAdminUserPresent.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsAdminUserPresent.Enabled = False
        Me.IsAdminUserPresent.Location = New System.Drawing.Point(31, 523)
        Me.IsAdminUserPresent.Name = "IsAdminUserPresent"
        Me.IsAdminUserPresent.Size = New System.Drawing.Size(145, 20)
        Me.IsAdminUserPresent.TabIndex = 215
        Me.IsAdminUserPresent.Text = "IsAdminUserPresent"
        Me.IsAdminUserPresent.TextForNormal = "IsAdminUserPresent"
        Me.IsAdminUserPresent.UseVisualStyleBackColor = False
        Me.IsPowerUser.BackColor = System.Drawing.Color.Transparent
        Me.IsPowerUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsPowerUser.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsPowerUser.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsPowerUser.Enabled = False
        Me.IsPowerUser.Location = New System.Drawing.Point(31, 498)
        Me.IsPowerUser.Name = "IsPowerUser"
        Me.IsPowerUser.Size = New System.Drawing.Size(145, 20)
        Me.IsPowerUser.TabIndex = 214
        Me.IsPowerUser.Text = "IsPowerUser"
        Me.IsPowerUser.TextForNormal = "IsPowerUser"
        Me.IsPowerUser.UseVisualStyleBackColor = False
        Me.LabelSp202.BackColor = System.Drawing.Color.White
        Me.LabelSp202.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp202.Location = New System.Drawing.Point(161, 194)
        Me.LabelSp202.Name = "LabelSp202"
        Me.LabelSp202.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp202.TabIndex = 209
        Me.LabelSp202.Text = "LabelSp202"
        Me.LabelSp203.AutoSize = True
        Me.LabelSp203.Location = New System.Drawing.Point(29, 191)
        Me.LabelSp203.Name = "LabelSp203"
        Me.LabelSp203.Size = New System.Drawing.Size(67, 16)
        Me.LabelSp203.TabIndex = 208
        Me.LabelSp203.Text = "GenHelper"
        Me.LabelSp204.BackColor = System.Drawing.Color.White
        Me.LabelSp204.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp204.Location = New System.Drawing.Point(161, 216)
        Me.LabelSp204.Name = "LabelSp204"
        Me.LabelSp204.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp204.TabIndex = 207
        Me.LabelSp204.Text = "LabelSp204"
        Me.LabelSp205.AutoSize = True
        Me.LabelSp205.Location = New System.Drawing.Point(30, 218)
        Me.LabelSp205.Name = "LabelSp205"
        Me.LabelSp205.Size = New System.Drawing.Size(88, 16)
        Me.LabelSp205.TabIndex = 206
        Me.LabelSp205.Text = "CurUserGroup"
        Me.LabelSp206.BackColor = System.Drawing.Color.White
        Me.LabelSp206.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp206.Location = New System.Drawing.Point(161, 156)
        Me.LabelSp206.Name = "LabelSp206"
        Me.LabelSp206.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp206.TabIndex = 205
        Me.LabelSp206.Text = "LabelSp206"
        Me.LabelSp207.AutoSize = True
        Me.LabelSp207.Location = New System.Drawing.Point(31, 156)
        Me.LabelSp207.Name = "LabelSp207"
        Me.LabelSp207.Size = New System.Drawing.Size(68, 16)
        Me.LabelSp207.TabIndex = 204
        Me.LabelSp207.Text = "NameField"
        Me.LabelSp208.BackColor = System.Drawing.Color.White
        Me.LabelSp208.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp208.Location = New System.Drawing.Point(161, 134)
        Me.LabelSp208.Name = "LabelSp208"
        Me.LabelSp208.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp208.TabIndex = 203
        Me.LabelSp208.Text = "LabelSp208"
        Me.LabelSp209.AutoSize = True
        Me.LabelSp209.Location = New System.Drawing.Point(31, 134)
        Me.LabelSp209.Name = "LabelSp209"
        Me.LabelSp209.Size = New System.Drawing.Size(46, 16)
        Me.LabelSp209.TabIndex = 202
        Me.LabelSp209.Text = "IdField"
        Me.LabelSp210.BackColor = System.Drawing.Color.White
        Me.LabelSp210.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp210.Location = New System.Drawing.Point(161, 71)
        Me.LabelSp210.Name = "LabelSp210"
        Me.LabelSp210.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp210.TabIndex = 201
        Me.LabelSp210.Text = "LabelSp210"
        Me.LabelSp211.AutoSize = True
        Me.LabelSp211.Location = New System.Drawing.Point(31, 71)
        Me.LabelSp211.Name = "LabelSp211"
        Me.LabelSp211.Size = New System.Drawing.Size(87, 16)
        Me.LabelSp211.TabIndex = 200
        Me.LabelSp211.Text = "CurUserName"
        Me.LabelSp212.BackColor = System.Drawing.Color.White
        Me.LabelSp212.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp212.Location = New System.Drawing.Point(161, 50)
        Me.LabelSp212.Name = "LabelSp212"
        Me.LabelSp212.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp212.TabIndex = 199
        Me.LabelSp212.Text = "LabelSp212"
        Me.LabelSp213.AutoSize = True
        Me.LabelSp213.Location = New System.Drawing.Point(31, 50)
        Me.LabelSp213.Name = "LabelSp213"
        Me.LabelSp213.Size = New System.Drawing.Size(73, 16)
        Me.LabelSp213.TabIndex = 198
        Me.LabelSp213.Text = "CurUserIDn"
        Me.LabelSp214.BackColor = System.Drawing.Color.White
        Me.LabelSp214.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp214.Location = New System.Drawing.Point(161, 29)
        Me.LabelSp214.Name = "LabelSp214"
        Me.LabelSp214.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp214.TabIndex = 197
        Me.LabelSp214.Text = "LabelSp214"
        Me.LabelSp215.AutoSize = True
        Me.LabelSp215.Location = New System.Drawing.Point(31, 29)
        Me.LabelSp215.Name = "LabelSp215"
        Me.LabelSp215.Size = New System.Drawing.Size(78, 16)
        Me.LabelSp215.TabIndex = 196
        Me.LabelSp215.Text = "PrevUserIDn"
        Me.LabelSp216.Appearance = eLabelTyp.Divider
        Me.LabelSp216.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp216.Location = New System.Drawing.Point(10, 5)
        Me.LabelSp216.Name = "LabelSp216"
        Me.LabelSp216.Size = New System.Drawing.Size(300, 20)
        Me.LabelSp216.TabIndex = 195
        Me.LabelSp216.Text = "Master"
        Me.TabCompany.Controls.Add(Me.TxtBox2)
        Me.TabCompany.Controls.Add(Me.LabelSp183)
        Me.TabCompany.Controls.Add(Me.IsSingleCompanyPresent)
        Me.TabCompany.Controls.Add(Me.IsAnyCompanyPresent)
        Me.TabCompany.Controls.Add(Me.LabelSp181)
        Me.TabCompany.Controls.Add(Me.LabelSp182)
        Me.TabCompany.Controls.Add(Me.LabelSp180)
        Me.TabCompany.Controls.Add(Me.LabelSp179)
        Me.TabCompany.Controls.Add(Me.LstView1)
        Me.TabCompany.Controls.Add(Me.LabelSp178)
        Me.TabCompany.Controls.Add(Me.SupportDelCoLOCK)
        Me.TabCompany.Controls.Add(Me.LabelSp176)
        Me.TabCompany.Controls.Add(Me.LabelSp177)
        Me.TabCompany.Controls.Add(Me.TxtBox1)
        Me.TabCompany.Controls.Add(Me.LabelSp175)
        Me.TabCompany.Controls.Add(Me.LabelSp173)
        Me.TabCompany.Controls.Add(Me.LabelSp174)
        Me.TabCompany.Controls.Add(Me.LabelSp171)
        Me.TabCompany.Controls.Add(Me.LabelSp172)
        Me.TabCompany.Controls.Add(Me.LabelSp169)
        Me.TabCompany.Controls.Add(Me.LabelSp170)
        Me.TabCompany.Controls.Add(Me.ValidCo)
        Me.TabCompany.Controls.Add(Me.EmptyCo)
        Me.TabCompany.Controls.Add(Me.LabelSp167)
        Me.TabCompany.Controls.Add(Me.LabelSp168)
        Me.TabCompany.Controls.Add(Me.LabelSp165)
        Me.TabCompany.Controls.Add(Me.LabelSp166)
        Me.TabCompany.Controls.Add(Me.LabelSp163)
        Me.TabCompany.Controls.Add(Me.LabelSp164)
        Me.TabCompany.Controls.Add(Me.LabelSp161)
        Me.TabCompany.Controls.Add(Me.LabelSp162)
        Me.TabCompany.Controls.Add(Me.LabelSp159)
        Me.TabCompany.Controls.Add(Me.LabelSp160)
        Me.TabCompany.Controls.Add(Me.LabelSp158)
        Me.TabCompany.Location = New System.Drawing.Point(4, 25)
        Me.TabCompany.Name = "TabCompany"
        Me.TabCompany.Size = New System.Drawing.Size(1170, 563)
        Me.TabCompany.TabIndex = 5
        Me.TabCompany.Text = "Company"
        Me.TabCompany.UseVisualStyleBackColor = True
        Me.TxtBox2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox2.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBox2.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtBox2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox2.Location = New System.Drawing.Point(371, 330)
        Me.TxtBox2.Multiline = True
        Me.TxtBox2.Name = "TxtBox2"
        Me.TxtBox2.ReadOnly = True
        Me.TxtBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox2.Size = New System.Drawing.Size(446, 216)
        Me.TxtBox2.TabIndex = 204
        Me.LabelSp183.AutoSize = True
        Me.LabelSp183.Location = New System.Drawing.Point(335, 311)
        Me.LabelSp183.Name = "LabelSp183"
        Me.LabelSp183.Size = New System.Drawing.Size(87, 16)
        Me.LabelSp183.TabIndex = 203
        Me.LabelSp183.Text = "CompanyData"
        Me.IsSingleCompanyPresent.BackColor = System.Drawing.Color.Transparent
        Me.IsSingleCompanyPresent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsSingleCompanyPresent.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsSingleCompanyPresent.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsSingleCompanyPresent.Enabled = False
        Me.IsSingleCompanyPresent.Location = New System.Drawing.Point(969, 526)
        Me.IsSingleCompanyPresent.Name = "IsSingleCompanyPresent"
        Me.IsSingleCompanyPresent.Size = New System.Drawing.Size(177, 20)
        Me.IsSingleCompanyPresent.TabIndex = 202
        Me.IsSingleCompanyPresent.Text = "IsSingleCompanyPresent"
        Me.IsSingleCompanyPresent.TextForNormal = "IsSingleCompanyPresent"
        Me.IsSingleCompanyPresent.UseVisualStyleBackColor = False
        Me.IsAnyCompanyPresent.BackColor = System.Drawing.Color.Transparent
        Me.IsAnyCompanyPresent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsAnyCompanyPresent.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsAnyCompanyPresent.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsAnyCompanyPresent.Enabled = False
        Me.IsAnyCompanyPresent.Location = New System.Drawing.Point(969, 500)
        Me.IsAnyCompanyPresent.Name = "IsAnyCompanyPresent"
        Me.IsAnyCompanyPresent.Size = New System.Drawing.Size(177, 20)
        Me.IsAnyCompanyPresent.TabIndex = 201
        Me.IsAnyCompanyPresent.Text = "IsAnyCompanyPresent"
        Me.IsAnyCompanyPresent.TextForNormal = "IsAnyCompanyPresent"
        Me.IsAnyCompanyPresent.UseVisualStyleBackColor = False
        Me.LabelSp181.BackColor = System.Drawing.Color.White
        Me.LabelSp181.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp181.Location = New System.Drawing.Point(998, 366)
        Me.LabelSp181.Name = "LabelSp181"
        Me.LabelSp181.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp181.TabIndex = 200
        Me.LabelSp181.Text = "LabelSp181"
        Me.LabelSp182.AutoSize = True
        Me.LabelSp182.Location = New System.Drawing.Point(864, 366)
        Me.LabelSp182.Name = "LabelSp182"
        Me.LabelSp182.Size = New System.Drawing.Size(94, 16)
        Me.LabelSp182.TabIndex = 199
        Me.LabelSp182.Text = "CompanyCount"
        Me.LabelSp180.Appearance = eLabelTyp.Divider
        Me.LabelSp180.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp180.Location = New System.Drawing.Point(843, 344)
        Me.LabelSp180.Name = "LabelSp180"
        Me.LabelSp180.Size = New System.Drawing.Size(303, 20)
        Me.LabelSp180.TabIndex = 198
        Me.LabelSp180.Text = "Status"
        Me.LabelSp179.AutoSize = True
        Me.LabelSp179.Location = New System.Drawing.Point(843, 34)
        Me.LabelSp179.Name = "LabelSp179"
        Me.LabelSp179.Size = New System.Drawing.Size(152, 16)
        Me.LabelSp179.TabIndex = 197
        Me.LabelSp179.Text = "ListOfCompanyDatabases"
        Me.LstView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LstView1.FullRowSelect = True
        Me.LstView1.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.LstView1.HeaderForeColor = System.Drawing.Color.DarkRed
        Me.LstView1.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView1.HideSelection = False
        Me.LstView1.HighlighterColor = System.Drawing.Color.LemonChiffon
        Me.LstView1.Location = New System.Drawing.Point(1000, 34)
        Me.LstView1.Name = "LstView1"
        Me.LstView1.Size = New System.Drawing.Size(144, 230)
        Me.LstView1.TabIndex = 196
        Me.LstView1.UseCompatibleStateImageBehavior = False
        Me.LstView1.View = System.Windows.Forms.View.Details
        Me.ColumnHeader1.Text = "Database Name"
        Me.ColumnHeader1.Width = 140
        Me.LabelSp178.Appearance = eLabelTyp.Divider
        Me.LabelSp178.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp178.Location = New System.Drawing.Point(843, 10)
        Me.LabelSp178.Name = "LabelSp178"
        Me.LabelSp178.Size = New System.Drawing.Size(303, 20)
        Me.LabelSp178.TabIndex = 195
        Me.LabelSp178.Text = "Server"
        Me.SupportDelCoLOCK.BackColor = System.Drawing.Color.Transparent
        Me.SupportDelCoLOCK.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportDelCoLOCK.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.SupportDelCoLOCK.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.SupportDelCoLOCK.Enabled = False
        Me.SupportDelCoLOCK.Location = New System.Drawing.Point(25, 271)
        Me.SupportDelCoLOCK.Name = "SupportDelCoLOCK"
        Me.SupportDelCoLOCK.Size = New System.Drawing.Size(145, 20)
        Me.SupportDelCoLOCK.TabIndex = 194
        Me.SupportDelCoLOCK.Text = "SupportDelCoLOCK"
        Me.SupportDelCoLOCK.TextForNormal = "SupportDelCoLOCK"
        Me.SupportDelCoLOCK.UseVisualStyleBackColor = False
        Me.LabelSp176.BackColor = System.Drawing.Color.White
        Me.LabelSp176.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp176.Location = New System.Drawing.Point(156, 248)
        Me.LabelSp176.Name = "LabelSp176"
        Me.LabelSp176.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp176.TabIndex = 193
        Me.LabelSp176.Text = "LabelSp176"
        Me.LabelSp177.AutoSize = True
        Me.LabelSp177.Location = New System.Drawing.Point(26, 248)
        Me.LabelSp177.Name = "LabelSp177"
        Me.LabelSp177.Size = New System.Drawing.Size(83, 16)
        Me.LabelSp177.TabIndex = 192
        Me.LabelSp177.Text = "DelCoTxtExtn"
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBox1.DisabledColors.BackColor = System.Drawing.Color.White
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Location = New System.Drawing.Point(371, 34)
        Me.TxtBox1.Multiline = True
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.ReadOnly = True
        Me.TxtBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox1.Size = New System.Drawing.Size(446, 230)
        Me.TxtBox1.TabIndex = 191
        Me.LabelSp175.AutoSize = True
        Me.LabelSp175.Location = New System.Drawing.Point(335, 34)
        Me.LabelSp175.Name = "LabelSp175"
        Me.LabelSp175.Size = New System.Drawing.Size(30, 16)
        Me.LabelSp175.TabIndex = 190
        Me.LabelSp175.Text = "Info"
        Me.LabelSp173.BackColor = System.Drawing.Color.White
        Me.LabelSp173.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp173.Location = New System.Drawing.Point(156, 213)
        Me.LabelSp173.Name = "LabelSp173"
        Me.LabelSp173.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp173.TabIndex = 189
        Me.LabelSp173.Text = "LabelSp173"
        Me.LabelSp174.AutoSize = True
        Me.LabelSp174.Location = New System.Drawing.Point(26, 213)
        Me.LabelSp174.Name = "LabelSp174"
        Me.LabelSp174.Size = New System.Drawing.Size(82, 16)
        Me.LabelSp174.TabIndex = 188
        Me.LabelSp174.Text = "SaveTimeErr"
        Me.LabelSp171.BackColor = System.Drawing.Color.White
        Me.LabelSp171.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp171.Location = New System.Drawing.Point(156, 191)
        Me.LabelSp171.Name = "LabelSp171"
        Me.LabelSp171.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp171.TabIndex = 187
        Me.LabelSp171.Text = "LabelSp171"
        Me.LabelSp172.AutoSize = True
        Me.LabelSp172.Location = New System.Drawing.Point(26, 191)
        Me.LabelSp172.Name = "LabelSp172"
        Me.LabelSp172.Size = New System.Drawing.Size(32, 16)
        Me.LabelSp172.TabIndex = 186
        Me.LabelSp172.Text = "Sort"
        Me.LabelSp169.BackColor = System.Drawing.Color.White
        Me.LabelSp169.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp169.Location = New System.Drawing.Point(156, 170)
        Me.LabelSp169.Name = "LabelSp169"
        Me.LabelSp169.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp169.TabIndex = 185
        Me.LabelSp169.Text = "LabelSp169"
        Me.LabelSp170.AutoSize = True
        Me.LabelSp170.Location = New System.Drawing.Point(25, 172)
        Me.LabelSp170.Name = "LabelSp170"
        Me.LabelSp170.Size = New System.Drawing.Size(127, 16)
        Me.LabelSp170.TabIndex = 184
        Me.LabelSp170.Text = "CompanyOpenStatus"
        Me.ValidCo.BackColor = System.Drawing.Color.Transparent
        Me.ValidCo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ValidCo.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ValidCo.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ValidCo.Enabled = False
        Me.ValidCo.Location = New System.Drawing.Point(26, 526)
        Me.ValidCo.Name = "ValidCo"
        Me.ValidCo.Size = New System.Drawing.Size(145, 20)
        Me.ValidCo.TabIndex = 183
        Me.ValidCo.Text = "ValidCo"
        Me.ValidCo.TextForNormal = "ValidCo"
        Me.ValidCo.UseVisualStyleBackColor = False
        Me.EmptyCo.BackColor = System.Drawing.Color.Transparent
        Me.EmptyCo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EmptyCo.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.EmptyCo.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.EmptyCo.Enabled = False
        Me.EmptyCo.Location = New System.Drawing.Point(26, 500)
        Me.EmptyCo.Name = "EmptyCo"
        Me.EmptyCo.Size = New System.Drawing.Size(145, 20)
        Me.EmptyCo.TabIndex = 182
        Me.EmptyCo.Text = "EmptyCo"
        Me.EmptyCo.TextForNormal = "EmptyCo"
        Me.EmptyCo.UseVisualStyleBackColor = False
        Me.LabelSp167.BackColor = System.Drawing.Color.White
        Me.LabelSp167.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp167.Location = New System.Drawing.Point(156, 134)
        Me.LabelSp167.Name = "LabelSp167"
        Me.LabelSp167.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp167.TabIndex = 133
        Me.LabelSp167.Text = "LabelSp167"
        Me.LabelSp168.AutoSize = True
        Me.LabelSp168.Location = New System.Drawing.Point(26, 134)
        Me.LabelSp168.Name = "LabelSp168"
        Me.LabelSp168.Size = New System.Drawing.Size(68, 16)
        Me.LabelSp168.TabIndex = 132
        Me.LabelSp168.Text = "NameField"
        Me.LabelSp165.BackColor = System.Drawing.Color.White
        Me.LabelSp165.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp165.Location = New System.Drawing.Point(156, 112)
        Me.LabelSp165.Name = "LabelSp165"
        Me.LabelSp165.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp165.TabIndex = 131
        Me.LabelSp165.Text = "LabelSp165"
        Me.LabelSp166.AutoSize = True
        Me.LabelSp166.Location = New System.Drawing.Point(26, 112)
        Me.LabelSp166.Name = "LabelSp166"
        Me.LabelSp166.Size = New System.Drawing.Size(46, 16)
        Me.LabelSp166.TabIndex = 130
        Me.LabelSp166.Text = "IdField"
        Me.LabelSp163.BackColor = System.Drawing.Color.White
        Me.LabelSp163.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp163.Location = New System.Drawing.Point(156, 76)
        Me.LabelSp163.Name = "LabelSp163"
        Me.LabelSp163.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp163.TabIndex = 129
        Me.LabelSp163.Text = "LabelSp163"
        Me.LabelSp164.AutoSize = True
        Me.LabelSp164.Location = New System.Drawing.Point(26, 76)
        Me.LabelSp164.Name = "LabelSp164"
        Me.LabelSp164.Size = New System.Drawing.Size(56, 16)
        Me.LabelSp164.TabIndex = 128
        Me.LabelSp164.Text = "CoCount"
        Me.LabelSp161.BackColor = System.Drawing.Color.White
        Me.LabelSp161.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp161.Location = New System.Drawing.Point(156, 55)
        Me.LabelSp161.Name = "LabelSp161"
        Me.LabelSp161.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp161.TabIndex = 127
        Me.LabelSp161.Text = "LabelSp161"
        Me.LabelSp162.AutoSize = True
        Me.LabelSp162.Location = New System.Drawing.Point(26, 55)
        Me.LabelSp162.Name = "LabelSp162"
        Me.LabelSp162.Size = New System.Drawing.Size(57, 16)
        Me.LabelSp162.TabIndex = 126
        Me.LabelSp162.Text = "CurCode"
        Me.LabelSp159.BackColor = System.Drawing.Color.White
        Me.LabelSp159.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp159.Location = New System.Drawing.Point(156, 34)
        Me.LabelSp159.Name = "LabelSp159"
        Me.LabelSp159.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp159.TabIndex = 125
        Me.LabelSp159.Text = "LabelSp159"
        Me.LabelSp160.AutoSize = True
        Me.LabelSp160.Location = New System.Drawing.Point(26, 34)
        Me.LabelSp160.Name = "LabelSp160"
        Me.LabelSp160.Size = New System.Drawing.Size(60, 16)
        Me.LabelSp160.TabIndex = 124
        Me.LabelSp160.Text = "LastCode"
        Me.LabelSp158.Appearance = eLabelTyp.Divider
        Me.LabelSp158.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp158.Location = New System.Drawing.Point(5, 10)
        Me.LabelSp158.Name = "LabelSp158"
        Me.LabelSp158.Size = New System.Drawing.Size(300, 20)
        Me.LabelSp158.TabIndex = 123
        Me.LabelSp158.Text = "Master"
        Me.TabReports.Controls.Add(Me.LabelSp196)
        Me.TabReports.Controls.Add(Me.LabelSp197)
        Me.TabReports.Controls.Add(Me.LabelSp194)
        Me.TabReports.Controls.Add(Me.LabelSp195)
        Me.TabReports.Controls.Add(Me.LabelSp192)
        Me.TabReports.Controls.Add(Me.LabelSp193)
        Me.TabReports.Controls.Add(Me.LabelSp191)
        Me.TabReports.Controls.Add(Me.LabelSp189)
        Me.TabReports.Controls.Add(Me.LabelSp190)
        Me.TabReports.Controls.Add(Me.LabelSp188)
        Me.TabReports.Controls.Add(Me.LabelSp187)
        Me.TabReports.Controls.Add(Me.LstView2)
        Me.TabReports.Controls.Add(Me.LabelSp185)
        Me.TabReports.Controls.Add(Me.LabelSp186)
        Me.TabReports.Controls.Add(Me.IsDosPrinterReady)
        Me.TabReports.Controls.Add(Me.IsPrinterON)
        Me.TabReports.Controls.Add(Me.LabelSp184)
        Me.TabReports.Location = New System.Drawing.Point(4, 25)
        Me.TabReports.Name = "TabReports"
        Me.TabReports.Padding = New System.Windows.Forms.Padding(3)
        Me.TabReports.Size = New System.Drawing.Size(1170, 563)
        Me.TabReports.TabIndex = 1
        Me.TabReports.Text = "Reports"
        Me.TabReports.UseVisualStyleBackColor = True
        Me.LabelSp196.BackColor = System.Drawing.Color.White
        Me.LabelSp196.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp196.Location = New System.Drawing.Point(486, 74)
        Me.LabelSp196.Name = "LabelSp196"
        Me.LabelSp196.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp196.TabIndex = 221
        Me.LabelSp196.Text = "LabelSp196"
        Me.LabelSp197.AutoSize = True
        Me.LabelSp197.Location = New System.Drawing.Point(356, 74)
        Me.LabelSp197.Name = "LabelSp197"
        Me.LabelSp197.Size = New System.Drawing.Size(93, 16)
        Me.LabelSp197.TabIndex = 220
        Me.LabelSp197.Text = "PageBreakText"
        Me.LabelSp194.BackColor = System.Drawing.Color.White
        Me.LabelSp194.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp194.Location = New System.Drawing.Point(486, 53)
        Me.LabelSp194.Name = "LabelSp194"
        Me.LabelSp194.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp194.TabIndex = 219
        Me.LabelSp194.Text = "LabelSp194"
        Me.LabelSp195.AutoSize = True
        Me.LabelSp195.Location = New System.Drawing.Point(356, 53)
        Me.LabelSp195.Name = "LabelSp195"
        Me.LabelSp195.Size = New System.Drawing.Size(81, 16)
        Me.LabelSp195.TabIndex = 218
        Me.LabelSp195.Text = "WinTitleDefa"
        Me.LabelSp192.BackColor = System.Drawing.Color.White
        Me.LabelSp192.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp192.Location = New System.Drawing.Point(486, 32)
        Me.LabelSp192.Name = "LabelSp192"
        Me.LabelSp192.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp192.TabIndex = 217
        Me.LabelSp192.Text = "LabelSp192"
        Me.LabelSp193.AutoSize = True
        Me.LabelSp193.Location = New System.Drawing.Point(356, 32)
        Me.LabelSp193.Name = "LabelSp193"
        Me.LabelSp193.Size = New System.Drawing.Size(55, 16)
        Me.LabelSp193.TabIndex = 216
        Me.LabelSp193.Text = "WinTitle"
        Me.LabelSp191.Appearance = eLabelTyp.Divider
        Me.LabelSp191.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp191.Location = New System.Drawing.Point(335, 10)
        Me.LabelSp191.Name = "LabelSp191"
        Me.LabelSp191.Size = New System.Drawing.Size(300, 20)
        Me.LabelSp191.TabIndex = 215
        Me.LabelSp191.Text = "Options"
        Me.LabelSp189.BackColor = System.Drawing.Color.White
        Me.LabelSp189.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp189.Location = New System.Drawing.Point(156, 375)
        Me.LabelSp189.Name = "LabelSp189"
        Me.LabelSp189.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp189.TabIndex = 214
        Me.LabelSp189.Text = "LabelSp189"
        Me.LabelSp190.AutoSize = True
        Me.LabelSp190.Location = New System.Drawing.Point(26, 375)
        Me.LabelSp190.Name = "LabelSp190"
        Me.LabelSp190.Size = New System.Drawing.Size(85, 16)
        Me.LabelSp190.TabIndex = 213
        Me.LabelSp190.Text = "PrintersCount"
        Me.LabelSp188.Appearance = eLabelTyp.Divider
        Me.LabelSp188.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp188.Location = New System.Drawing.Point(5, 351)
        Me.LabelSp188.Name = "LabelSp188"
        Me.LabelSp188.Size = New System.Drawing.Size(300, 20)
        Me.LabelSp188.TabIndex = 212
        Me.LabelSp188.Text = "Libs"
        Me.LabelSp187.AutoSize = True
        Me.LabelSp187.Location = New System.Drawing.Point(26, 116)
        Me.LabelSp187.Name = "LabelSp187"
        Me.LabelSp187.Size = New System.Drawing.Size(84, 16)
        Me.LabelSp187.TabIndex = 211
        Me.LabelSp187.Text = "GetPrinterList"
        Me.LstView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.LstView2.FullRowSelect = True
        Me.LstView2.HeaderBackFillColor.FillColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.LstView2.HeaderCaptionList = "Printer Name"
        Me.LstView2.HeaderForeColor = System.Drawing.Color.DarkRed
        Me.LstView2.HeaderSeparatorColor = System.Drawing.Color.Empty
        Me.LstView2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LstView2.HeaderWidthList = "240"
        Me.LstView2.HideSelection = False
        Me.LstView2.HighlighterColor = System.Drawing.Color.LemonChiffon
        Me.LstView2.Location = New System.Drawing.Point(65, 138)
        Me.LstView2.MultiSelect = False
        Me.LstView2.Name = "LstView2"
        Me.LstView2.Size = New System.Drawing.Size(224, 170)
        Me.LstView2.TabIndex = 210
        Me.LstView2.UseCompatibleStateImageBehavior = False
        Me.LstView2.View = System.Windows.Forms.View.Details
        Me.ColumnHeader2.Text = "Printer Name"
        Me.ColumnHeader2.Width = 220
        Me.LabelSp185.BackColor = System.Drawing.Color.White
        Me.LabelSp185.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp185.Location = New System.Drawing.Point(156, 34)
        Me.LabelSp185.Name = "LabelSp185"
        Me.LabelSp185.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp185.TabIndex = 209
        Me.LabelSp185.Text = "LabelSp185"
        Me.LabelSp186.AutoSize = True
        Me.LabelSp186.Location = New System.Drawing.Point(26, 34)
        Me.LabelSp186.Name = "LabelSp186"
        Me.LabelSp186.Size = New System.Drawing.Size(96, 16)
        Me.LabelSp186.TabIndex = 208
        Me.LabelSp186.Text = "LptPrinterName"
        Me.IsDosPrinterReady.BackColor = System.Drawing.Color.Transparent
        Me.IsDosPrinterReady.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsDosPrinterReady.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsDosPrinterReady.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsDosPrinterReady.Enabled = False
        Me.IsDosPrinterReady.Location = New System.Drawing.Point(26, 85)
        Me.IsDosPrinterReady.Name = "IsDosPrinterReady"
        Me.IsDosPrinterReady.Size = New System.Drawing.Size(145, 20)
        Me.IsDosPrinterReady.TabIndex = 207
        Me.IsDosPrinterReady.Text = "IsDosPrinterReady"
        Me.IsDosPrinterReady.TextForNormal = "IsDosPrinterReady"
        Me.IsDosPrinterReady.UseVisualStyleBackColor = False
        Me.IsPrinterON.BackColor = System.Drawing.Color.Transparent
        Me.IsPrinterON.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsPrinterON.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsPrinterON.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsPrinterON.Enabled = False
        Me.IsPrinterON.Location = New System.Drawing.Point(26, 65)
        Me.IsPrinterON.Name = "IsPrinterON"
        Me.IsPrinterON.Size = New System.Drawing.Size(145, 20)
        Me.IsPrinterON.TabIndex = 206
        Me.IsPrinterON.Text = "IsPrinterON"
        Me.IsPrinterON.TextForNormal = "IsPrinterON"
        Me.IsPrinterON.UseVisualStyleBackColor = False
        Me.LabelSp184.Appearance = eLabelTyp.Divider
        Me.LabelSp184.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp184.Location = New System.Drawing.Point(5, 10)
        Me.LabelSp184.Name = "LabelSp184"
        Me.LabelSp184.Size = New System.Drawing.Size(300, 20)
        Me.LabelSp184.TabIndex = 124
        Me.LabelSp184.Text = "Printer"
        Me.TabSkins.Controls.Add(Me.Label23)
        Me.TabSkins.Controls.Add(Me.Label10)
        Me.TabSkins.Controls.Add(Me.LabelSp237)
        Me.TabSkins.Controls.Add(Me.LabelSp238)
        Me.TabSkins.Controls.Add(Me.LabelSp235)
        Me.TabSkins.Controls.Add(Me.LabelSp236)
        Me.TabSkins.Controls.Add(Me.LabelSp233)
        Me.TabSkins.Controls.Add(Me.LabelSp234)
        Me.TabSkins.Controls.Add(Me.LabelSp229)
        Me.TabSkins.Controls.Add(Me.LabelSp228)
        Me.TabSkins.Controls.Add(Me.Cbo1)
        Me.TabSkins.Controls.Add(Me.PropertyGrid2)
        Me.TabSkins.Controls.Add(Me.PropertyGrid1)
        Me.TabSkins.Controls.Add(Me.Panel6)
        Me.TabSkins.Controls.Add(Me.LabelSp232)
        Me.TabSkins.Controls.Add(Me.Panel5)
        Me.TabSkins.Controls.Add(Me.LabelSp231)
        Me.TabSkins.Controls.Add(Me.Panel4)
        Me.TabSkins.Controls.Add(Me.LabelSp230)
        Me.TabSkins.Controls.Add(Me.Panel3)
        Me.TabSkins.Controls.Add(Me.LabelSp227)
        Me.TabSkins.Controls.Add(Me.Panel2)
        Me.TabSkins.Controls.Add(Me.LabelSp226)
        Me.TabSkins.Controls.Add(Me.Panel1)
        Me.TabSkins.Controls.Add(Me.LabelSp225)
        Me.TabSkins.Location = New System.Drawing.Point(4, 25)
        Me.TabSkins.Name = "TabSkins"
        Me.TabSkins.Size = New System.Drawing.Size(1170, 563)
        Me.TabSkins.TabIndex = 6
        Me.TabSkins.Text = "Skins"
        Me.TabSkins.UseVisualStyleBackColor = True
        Me.Label23.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label23.Location = New System.Drawing.Point(838, 31)
        Me.Label23.Name = "Label23"
        Me.Label23.RotateAngle = -20
        Me.Label23.Size = New System.Drawing.Size(401, 401)
        Me.Label23.TabIndex = 250
        Me.Label23.Text = "FormBack"
        Me.Label10.Border.BorderStyle = eBorderStyle.Custom
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Location = New System.Drawing.Point(708, 530)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 21)
        Me.Label10.TabIndex = 249
        Me.Label10.Text = "Label10"
        Me.Label10.TextOffset = New System.Drawing.Point(1, 2)
        Me.LabelSp237.BackColor = System.Drawing.Color.White
        Me.LabelSp237.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp237.Location = New System.Drawing.Point(684, 531)
        Me.LabelSp237.Name = "LabelSp237"
        Me.LabelSp237.Size = New System.Drawing.Size(23, 20)
        Me.LabelSp237.TabIndex = 248
        Me.LabelSp237.Text = "LabelSp237"
        Me.LabelSp238.AutoSize = True
        Me.LabelSp238.Location = New System.Drawing.Point(583, 531)
        Me.LabelSp238.Name = "LabelSp238"
        Me.LabelSp238.Size = New System.Drawing.Size(103, 16)
        Me.LabelSp238.TabIndex = 247
        Me.LabelSp238.Text = "FlatButtonBorder"
        Me.LabelSp235.BackColor = System.Drawing.Color.White
        Me.LabelSp235.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp235.Location = New System.Drawing.Point(684, 510)
        Me.LabelSp235.Name = "LabelSp235"
        Me.LabelSp235.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp235.TabIndex = 246
        Me.LabelSp235.Text = "LabelSp235"
        Me.LabelSp236.AutoSize = True
        Me.LabelSp236.Location = New System.Drawing.Point(583, 510)
        Me.LabelSp236.Name = "LabelSp236"
        Me.LabelSp236.Size = New System.Drawing.Size(91, 16)
        Me.LabelSp236.TabIndex = 245
        Me.LabelSp236.Text = "FlatButtonBack"
        Me.LabelSp233.BackColor = System.Drawing.Color.White
        Me.LabelSp233.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp233.Location = New System.Drawing.Point(684, 489)
        Me.LabelSp233.Name = "LabelSp233"
        Me.LabelSp233.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp233.TabIndex = 244
        Me.LabelSp233.Text = "LabelSp233"
        Me.LabelSp234.AutoSize = True
        Me.LabelSp234.Location = New System.Drawing.Point(583, 489)
        Me.LabelSp234.Name = "LabelSp234"
        Me.LabelSp234.Size = New System.Drawing.Size(97, 16)
        Me.LabelSp234.TabIndex = 243
        Me.LabelSp234.Text = "FlatButtonsBack"
        Me.LabelSp229.Appearance = eLabelTyp.Divider
        Me.LabelSp229.Divider.ColorApply = True
        Me.LabelSp229.Divider.Gap = 3
        Me.LabelSp229.Divider.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LabelSp229.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp229.Location = New System.Drawing.Point(583, 265)
        Me.LabelSp229.Name = "LabelSp229"
        Me.LabelSp229.Size = New System.Drawing.Size(250, 15)
        Me.LabelSp229.TabIndex = 242
        Me.LabelSp229.Text = "Back Panel FillColors (BUTTON)"
        Me.LabelSp229.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelSp228.Appearance = eLabelTyp.Divider
        Me.LabelSp228.Divider.ColorApply = True
        Me.LabelSp228.Divider.Gap = 3
        Me.LabelSp228.Divider.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LabelSp228.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp228.Location = New System.Drawing.Point(583, 33)
        Me.LabelSp228.Name = "LabelSp228"
        Me.LabelSp228.Size = New System.Drawing.Size(250, 15)
        Me.LabelSp228.TabIndex = 241
        Me.LabelSp228.Text = "FillColors (FORM)"
        Me.LabelSp228.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cbo1.DataFillProperty.Sql = Nothing
        Me.Cbo1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo1.FormattingEnabled = True
        Me.Cbo1.Location = New System.Drawing.Point(583, 5)
        Me.Cbo1.Name = "Cbo1"
        Me.Cbo1.Size = New System.Drawing.Size(152, 24)
        Me.Cbo1.TabIndex = 107
        Me.PropertyGrid2.Enabled = False
        Me.PropertyGrid2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropertyGrid2.HelpVisible = False
        Me.PropertyGrid2.LineColor = System.Drawing.SystemColors.ControlDark
        Me.PropertyGrid2.Location = New System.Drawing.Point(583, 285)
        Me.PropertyGrid2.Name = "PropertyGrid2"
        Me.PropertyGrid2.Size = New System.Drawing.Size(250, 200)
        Me.PropertyGrid2.TabIndex = 183
        Me.PropertyGrid2.ToolbarVisible = False
        Me.PropertyGrid1.Enabled = False
        Me.PropertyGrid1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropertyGrid1.HelpVisible = False
        Me.PropertyGrid1.LineColor = System.Drawing.SystemColors.ControlDark
        Me.PropertyGrid1.Location = New System.Drawing.Point(583, 51)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(250, 200)
        Me.PropertyGrid1.TabIndex = 182
        Me.PropertyGrid1.ToolbarVisible = False
        Me.Panel6.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel6.Border.BorderStyle = eBorderStyle.Custom
        Me.Panel6.Controls.Add(Me.Button12)
        Me.Panel6.Controls.Add(Me.Label22)
        Me.Panel6.Controls.Add(Me.Label21)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Corners.All = 0
        Me.Panel6.Corners.LowerLeft = 0
        Me.Panel6.Corners.LowerRight = 0
        Me.Panel6.Corners.UpperLeft = 0
        Me.Panel6.Corners.UpperRight = 0
        Me.Panel6.Location = New System.Drawing.Point(344, 409)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(206, 120)
        Me.Panel6.TabIndex = 181
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Location = New System.Drawing.Point(97, 70)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(102, 23)
        Me.Button12.TabIndex = 172
        Me.Button12.Text = "FlatButtonBack"
        Me.Button12.UseVisualStyleBackColor = True
        Me.Label22.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label22.ForeColor = System.Drawing.Color.LightGray
        Me.Label22.Location = New System.Drawing.Point(92, 62)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(112, 55)
        Me.Label22.TabIndex = 253
        Me.Label22.Text = "FlatButtonsBack"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label22.TextOffset = New System.Drawing.Point(1, -5)
        Me.Label21.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label21.ForeColor = System.Drawing.Color.LightGray
        Me.Label21.Location = New System.Drawing.Point(3, 85)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(85, 32)
        Me.Label21.TabIndex = 252
        Me.Label21.Text = "ButtonsBack"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.TextOffset = New System.Drawing.Point(1, 3)
        Me.Label9.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label9.Location = New System.Drawing.Point(1, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.RotateAngle = -30
        Me.Label9.Size = New System.Drawing.Size(75, 52)
        Me.Label9.TabIndex = 171
        Me.Label9.Text = "FormBack"
        Me.Label9.TextOffset = New System.Drawing.Point(-10, 40)
        Me.LabelSp232.Appearance = eLabelTyp.Divider
        Me.LabelSp232.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp232.Location = New System.Drawing.Point(303, 383)
        Me.LabelSp232.Name = "LabelSp232"
        Me.LabelSp232.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp232.TabIndex = 180
        Me.LabelSp232.Text = "KokoFun"
        Me.Panel5.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel5.Border.BorderStyle = eBorderStyle.Custom
        Me.Panel5.Controls.Add(Me.Button10)
        Me.Panel5.Controls.Add(Me.Label20)
        Me.Panel5.Controls.Add(Me.Label19)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Corners.All = 0
        Me.Panel5.Corners.LowerLeft = 0
        Me.Panel5.Corners.LowerRight = 0
        Me.Panel5.Corners.UpperLeft = 0
        Me.Panel5.Corners.UpperRight = 0
        Me.Panel5.Location = New System.Drawing.Point(344, 216)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(206, 120)
        Me.Panel5.TabIndex = 179
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Location = New System.Drawing.Point(97, 70)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(102, 23)
        Me.Button10.TabIndex = 172
        Me.Button10.Text = "FlatButtonBack"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Label20.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label20.ForeColor = System.Drawing.Color.LightGray
        Me.Label20.Location = New System.Drawing.Point(92, 62)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(112, 55)
        Me.Label20.TabIndex = 253
        Me.Label20.Text = "FlatButtonsBack"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label20.TextOffset = New System.Drawing.Point(1, -5)
        Me.Label19.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label19.ForeColor = System.Drawing.Color.LightGray
        Me.Label19.Location = New System.Drawing.Point(3, 85)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 32)
        Me.Label19.TabIndex = 252
        Me.Label19.Text = "ButtonsBack"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.TextOffset = New System.Drawing.Point(1, 3)
        Me.Label8.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label8.Location = New System.Drawing.Point(1, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.RotateAngle = -30
        Me.Label8.Size = New System.Drawing.Size(75, 52)
        Me.Label8.TabIndex = 171
        Me.Label8.Text = "FormBack"
        Me.Label8.TextOffset = New System.Drawing.Point(-10, 40)
        Me.LabelSp231.Appearance = eLabelTyp.Divider
        Me.LabelSp231.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp231.Location = New System.Drawing.Point(303, 194)
        Me.LabelSp231.Name = "LabelSp231"
        Me.LabelSp231.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp231.TabIndex = 178
        Me.LabelSp231.Text = "BlueHeaven"
        Me.Panel4.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel4.Border.BorderStyle = eBorderStyle.Custom
        Me.Panel4.Controls.Add(Me.Button8)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Corners.All = 0
        Me.Panel4.Corners.LowerLeft = 0
        Me.Panel4.Corners.LowerRight = 0
        Me.Panel4.Corners.UpperLeft = 0
        Me.Panel4.Corners.UpperRight = 0
        Me.Panel4.Location = New System.Drawing.Point(344, 25)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(206, 120)
        Me.Panel4.TabIndex = 175
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Location = New System.Drawing.Point(97, 70)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(102, 23)
        Me.Button8.TabIndex = 172
        Me.Button8.Text = "FlatButtonBack"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Label18.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label18.ForeColor = System.Drawing.Color.LightGray
        Me.Label18.Location = New System.Drawing.Point(92, 62)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 55)
        Me.Label18.TabIndex = 253
        Me.Label18.Text = "FlatButtonsBack"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label18.TextOffset = New System.Drawing.Point(1, -5)
        Me.Label17.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label17.ForeColor = System.Drawing.Color.LightGray
        Me.Label17.Location = New System.Drawing.Point(3, 85)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(85, 32)
        Me.Label17.TabIndex = 252
        Me.Label17.Text = "ButtonsBack"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.TextOffset = New System.Drawing.Point(1, 3)
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Location = New System.Drawing.Point(1, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.RotateAngle = -30
        Me.Label7.Size = New System.Drawing.Size(75, 52)
        Me.Label7.TabIndex = 171
        Me.Label7.Text = "FormBack"
        Me.Label7.TextOffset = New System.Drawing.Point(-10, 40)
        Me.LabelSp230.Appearance = eLabelTyp.Divider
        Me.LabelSp230.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp230.Location = New System.Drawing.Point(303, 5)
        Me.LabelSp230.Name = "LabelSp230"
        Me.LabelSp230.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp230.TabIndex = 174
        Me.LabelSp230.Text = "BlackBeauty"
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Border.BorderStyle = eBorderStyle.Custom
        Me.Panel3.Controls.Add(Me.Button6)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Corners.All = 0
        Me.Panel3.Corners.LowerLeft = 0
        Me.Panel3.Corners.LowerRight = 0
        Me.Panel3.Corners.UpperLeft = 0
        Me.Panel3.Corners.UpperRight = 0
        Me.Panel3.Location = New System.Drawing.Point(51, 409)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(206, 120)
        Me.Panel3.TabIndex = 175
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Location = New System.Drawing.Point(97, 70)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(102, 23)
        Me.Button6.TabIndex = 172
        Me.Button6.Text = "FlatButtonBack"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Label16.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label16.Location = New System.Drawing.Point(92, 63)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 55)
    End Sub
End Class
End Namespace
