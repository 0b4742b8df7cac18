Namespace HisabSys
Partial Friend Class frmSystemDataView
    Inherits HisabSys.oFormBase

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.Label1 = New HisabSys.Controls.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.btnThememaker = New HisabSys.Controls.xButton()
        Me.btnProjCodeGenerator = New HisabSys.Controls.CButton()
        Me.btnRemove = New HisabSys.Controls.CButton()
        Me.TbControl1 = New HisabSys.Controls.TbControl()
        Me.tabPgSystemData = New System.Windows.Forms.TabPage()
        Me.IsCompleteFree = New HisabSys.Controls.ChkBox()
        Me.LabelSp296 = New HisabSys.Controls.LabelSp()
        Me.ZTemp = New HisabSys.Controls.ChkBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.LabelSp293 = New HisabSys.Controls.LabelSp()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LabelSp271 = New HisabSys.Controls.LabelSp()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.LabelSp273 = New HisabSys.Controls.LabelSp()
        Me.LabelSp272 = New HisabSys.Controls.LabelSp()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.LabelSp267 = New HisabSys.Controls.LabelSp()
        Me.LabelSp268 = New HisabSys.Controls.LabelSp()
        Me.LabelSp269 = New HisabSys.Controls.LabelSp()
        Me.LabelSp270 = New HisabSys.Controls.LabelSp()
        Me.z_user = New HisabSys.Controls.ChkBox()
        Me.LabelSp242 = New HisabSys.Controls.LabelSp()
        Me.LabelSp241 = New HisabSys.Controls.LabelSp()
        Me.WallpaperOn = New HisabSys.Controls.ChkBox()
        Me.WallColorsOn = New HisabSys.Controls.ChkBox()
        Me.LabelSp224 = New HisabSys.Controls.LabelSp()
        Me.IsSpZPermitDt = New HisabSys.Controls.ChkBox()
        Me.IsSpZDevLoc = New HisabSys.Controls.ChkBox()
        Me.LabelSp112 = New HisabSys.Controls.LabelSp()
        Me.LabelSp113 = New HisabSys.Controls.LabelSp()
        Me.LabelSp104 = New HisabSys.Controls.LabelSp()
        Me.LabelSp105 = New HisabSys.Controls.LabelSp()
        Me.LabelSp106 = New HisabSys.Controls.LabelSp()
        Me.LabelSp107 = New HisabSys.Controls.LabelSp()
        Me.LabelSp108 = New HisabSys.Controls.LabelSp()
        Me.LabelSp109 = New HisabSys.Controls.LabelSp()
        Me.LabelSp110 = New HisabSys.Controls.LabelSp()
        Me.LabelSp111 = New HisabSys.Controls.LabelSp()
        Me.LabelSp103 = New HisabSys.Controls.LabelSp()
        Me.LabelSp55 = New HisabSys.Controls.LabelSp()
        Me.MonitorIsOk = New HisabSys.Controls.ChkBox()
        Me.LabelSp53 = New HisabSys.Controls.LabelSp()
        Me.LabelSp54 = New HisabSys.Controls.LabelSp()
        Me.LabelSp49 = New HisabSys.Controls.LabelSp()
        Me.LabelSp50 = New HisabSys.Controls.LabelSp()
        Me.LabelSp51 = New HisabSys.Controls.LabelSp()
        Me.LabelSp52 = New HisabSys.Controls.LabelSp()
        Me.LabelSp47 = New HisabSys.Controls.LabelSp()
        Me.LabelSp48 = New HisabSys.Controls.LabelSp()
        Me.LabelSp45 = New HisabSys.Controls.LabelSp()
        Me.LabelSp46 = New HisabSys.Controls.LabelSp()
        Me.LabelSp43 = New HisabSys.Controls.LabelSp()
        Me.LabelSp44 = New HisabSys.Controls.LabelSp()
        Me.EnableVisualStyles = New HisabSys.Controls.ChkBox()
        Me.LabelSp37 = New HisabSys.Controls.LabelSp()
        Me.LabelSp38 = New HisabSys.Controls.LabelSp()
        Me.LabelSp39 = New HisabSys.Controls.LabelSp()
        Me.LabelSp40 = New HisabSys.Controls.LabelSp()
        Me.LabelSp41 = New HisabSys.Controls.LabelSp()
        Me.LabelSp42 = New HisabSys.Controls.LabelSp()
        Me.LabelSp35 = New HisabSys.Controls.LabelSp()
        Me.LabelSp36 = New HisabSys.Controls.LabelSp()
        Me.LabelSp29 = New HisabSys.Controls.LabelSp()
        Me.LabelSp30 = New HisabSys.Controls.LabelSp()
        Me.LabelSp31 = New HisabSys.Controls.LabelSp()
        Me.LabelSp32 = New HisabSys.Controls.LabelSp()
        Me.LabelSp33 = New HisabSys.Controls.LabelSp()
        Me.LabelSp34 = New HisabSys.Controls.LabelSp()
        Me.LabelSp27 = New HisabSys.Controls.LabelSp()
        Me.LabelSp28 = New HisabSys.Controls.LabelSp()
        Me.CenturyOn = New HisabSys.Controls.ChkBox()
        Me.LabelSp25 = New HisabSys.Controls.LabelSp()
        Me.LabelSp26 = New HisabSys.Controls.LabelSp()
        Me.LabelSp23 = New HisabSys.Controls.LabelSp()
        Me.LabelSp24 = New HisabSys.Controls.LabelSp()
        Me.IsServerUsr = New HisabSys.Controls.ChkBox()
        Me.LabelSp19 = New HisabSys.Controls.LabelSp()
        Me.LabelSp20 = New HisabSys.Controls.LabelSp()
        Me.LabelSp17 = New HisabSys.Controls.LabelSp()
        Me.LabelSp18 = New HisabSys.Controls.LabelSp()
        Me.LabelSp15 = New HisabSys.Controls.LabelSp()
        Me.LabelSp16 = New HisabSys.Controls.LabelSp()
        Me.LabelSp13 = New HisabSys.Controls.LabelSp()
        Me.LabelSp14 = New HisabSys.Controls.LabelSp()
        Me.LabelSp12 = New HisabSys.Controls.LabelSp()
        Me.LabelSp10 = New HisabSys.Controls.LabelSp()
        Me.LabelSp11 = New HisabSys.Controls.LabelSp()
        Me.LabelSp8 = New HisabSys.Controls.LabelSp()
        Me.LabelSp9 = New HisabSys.Controls.LabelSp()
        Me.LabelSp6 = New HisabSys.Controls.LabelSp()
        Me.LabelSp7 = New HisabSys.Controls.LabelSp()
        Me.LabelSp4 = New HisabSys.Controls.LabelSp()
        Me.LabelSp5 = New HisabSys.Controls.LabelSp()
        Me.LabelSp3 = New HisabSys.Controls.LabelSp()
        Me.LabelSp2 = New HisabSys.Controls.LabelSp()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.IsMainFormShown = New HisabSys.Controls.ChkBox()
        Me.IsRunFromAppFolder = New HisabSys.Controls.ChkBox()
        Me.IsSetCulture = New HisabSys.Controls.ChkBox()
        Me.grpBackcolor1 = New HisabSys.Controls.GrpBox()
        Me.lblNoColor = New HisabSys.Controls.Label()
        Me.LabelSp122 = New HisabSys.Controls.LabelSp()
        Me.LabelSp121 = New HisabSys.Controls.LabelSp()
        Me.LabelSp120 = New HisabSys.Controls.LabelSp()
        Me.LabelSp119 = New HisabSys.Controls.LabelSp()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.LabelSp126 = New HisabSys.Controls.LabelSp()
        Me.LabelSp127 = New HisabSys.Controls.LabelSp()
        Me.LabelSp124 = New HisabSys.Controls.LabelSp()
        Me.LabelSp125 = New HisabSys.Controls.LabelSp()
        Me.LabelSp123 = New HisabSys.Controls.LabelSp()
        Me.LabelSp118 = New HisabSys.Controls.LabelSp()
        Me.lblFillColorC = New HisabSys.Controls.Label()
        Me.lblFillColorB = New HisabSys.Controls.Label()
        Me.lblFillColorA = New HisabSys.Controls.Label()
        Me.lblFillColor = New HisabSys.Controls.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.grpWallpaper1 = New HisabSys.Controls.GrpBox()
        Me.GuiWallPaper1 = New GuiWallPaper()
        Me.GuiWallPaper2 = New GuiWallPaper()
        Me.ByBackPanel = New HisabSys.Controls.ChkBox()
        Me.LabelSp116 = New HisabSys.Controls.LabelSp()
        Me.LabelSp117 = New HisabSys.Controls.LabelSp()
        Me.LabelSp114 = New HisabSys.Controls.LabelSp()
        Me.LabelSp115 = New HisabSys.Controls.LabelSp()
        Me.LabelSp21 = New HisabSys.Controls.LabelSp()
        Me.LabelSp22 = New HisabSys.Controls.LabelSp()
        Me.TabSystemData2 = New System.Windows.Forms.TabPage()
        Me.TbControl2 = New HisabSys.Controls.TbControl()
        Me.TabUser = New System.Windows.Forms.TabPage()
        Me.LabelSp222 = New HisabSys.Controls.LabelSp()
        Me.LabelSp223 = New HisabSys.Controls.LabelSp()
        Me.LabelSp221 = New HisabSys.Controls.LabelSp()
        Me.LabelSp220 = New HisabSys.Controls.LabelSp()
        Me.LabelSp219 = New HisabSys.Controls.LabelSp()
        Me.LabelSp218 = New HisabSys.Controls.LabelSp()
        Me.IsOperatorUsrNoCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsOperatorUsrCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsOperatorUSR = New HisabSys.Controls.ChkBox()
        Me.IsSysNoAdminNoCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsSysNoAdminCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsSysNoAdminUSR = New HisabSys.Controls.ChkBox()
        Me.IsSysUsrNoCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsSysUsrCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsSysUSR = New HisabSys.Controls.ChkBox()
        Me.IsAdminUsrNoCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsAdminUsrCoOpen = New HisabSys.Controls.ChkBox()
        Me.IsAdminUsr = New HisabSys.Controls.ChkBox()
        Me.LabelSp217 = New HisabSys.Controls.LabelSp()
        Me.TxtBox4 = New HisabSys.Controls.TxtBox()
        Me.LabelSp200 = New HisabSys.Controls.LabelSp()
        Me.TxtBox3 = New HisabSys.Controls.TxtBox()
        Me.LabelSp201 = New HisabSys.Controls.LabelSp()
        Me.LabelSp199 = New HisabSys.Controls.LabelSp()
        Me.LstView4 = New HisabSys.Controls.LstView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelSp198 = New HisabSys.Controls.LabelSp()
        Me.LstView3 = New HisabSys.Controls.LstView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.IsAdminUserPresent = New HisabSys.Controls.ChkBox()
        Me.IsPowerUser = New HisabSys.Controls.ChkBox()
        Me.LabelSp202 = New HisabSys.Controls.LabelSp()
        Me.LabelSp203 = New HisabSys.Controls.LabelSp()
        Me.LabelSp204 = New HisabSys.Controls.LabelSp()
        Me.LabelSp205 = New HisabSys.Controls.LabelSp()
        Me.LabelSp206 = New HisabSys.Controls.LabelSp()
        Me.LabelSp207 = New HisabSys.Controls.LabelSp()
        Me.LabelSp208 = New HisabSys.Controls.LabelSp()
        Me.LabelSp209 = New HisabSys.Controls.LabelSp()
        Me.LabelSp210 = New HisabSys.Controls.LabelSp()
        Me.LabelSp211 = New HisabSys.Controls.LabelSp()
        Me.LabelSp212 = New HisabSys.Controls.LabelSp()
        Me.LabelSp213 = New HisabSys.Controls.LabelSp()
        Me.LabelSp214 = New HisabSys.Controls.LabelSp()
        Me.LabelSp215 = New HisabSys.Controls.LabelSp()
        Me.LabelSp216 = New HisabSys.Controls.LabelSp()
        Me.TabCompany = New System.Windows.Forms.TabPage()
        Me.TxtBox2 = New HisabSys.Controls.TxtBox()
        Me.LabelSp183 = New HisabSys.Controls.LabelSp()
        Me.IsSingleCompanyPresent = New HisabSys.Controls.ChkBox()
        Me.IsAnyCompanyPresent = New HisabSys.Controls.ChkBox()
        Me.LabelSp181 = New HisabSys.Controls.LabelSp()
        Me.LabelSp182 = New HisabSys.Controls.LabelSp()
        Me.LabelSp180 = New HisabSys.Controls.LabelSp()
        Me.LabelSp179 = New HisabSys.Controls.LabelSp()
        Me.LstView1 = New HisabSys.Controls.LstView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelSp178 = New HisabSys.Controls.LabelSp()
        Me.SupportDelCoLOCK = New HisabSys.Controls.ChkBox()
        Me.LabelSp176 = New HisabSys.Controls.LabelSp()
        Me.LabelSp177 = New HisabSys.Controls.LabelSp()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.LabelSp175 = New HisabSys.Controls.LabelSp()
        Me.LabelSp173 = New HisabSys.Controls.LabelSp()
        Me.LabelSp174 = New HisabSys.Controls.LabelSp()
        Me.LabelSp171 = New HisabSys.Controls.LabelSp()
        Me.LabelSp172 = New HisabSys.Controls.LabelSp()
        Me.LabelSp169 = New HisabSys.Controls.LabelSp()
        Me.LabelSp170 = New HisabSys.Controls.LabelSp()
        Me.ValidCo = New HisabSys.Controls.ChkBox()
        Me.EmptyCo = New HisabSys.Controls.ChkBox()
        Me.LabelSp167 = New HisabSys.Controls.LabelSp()
        Me.LabelSp168 = New HisabSys.Controls.LabelSp()
        Me.LabelSp165 = New HisabSys.Controls.LabelSp()
        Me.LabelSp166 = New HisabSys.Controls.LabelSp()
        Me.LabelSp163 = New HisabSys.Controls.LabelSp()
        Me.LabelSp164 = New HisabSys.Controls.LabelSp()
        Me.LabelSp161 = New HisabSys.Controls.LabelSp()
        Me.LabelSp162 = New HisabSys.Controls.LabelSp()
        Me.LabelSp159 = New HisabSys.Controls.LabelSp()
        Me.LabelSp160 = New HisabSys.Controls.LabelSp()
        Me.LabelSp158 = New HisabSys.Controls.LabelSp()
        Me.TabReports = New System.Windows.Forms.TabPage()
        Me.LabelSp196 = New HisabSys.Controls.LabelSp()
        Me.LabelSp197 = New HisabSys.Controls.LabelSp()
        Me.LabelSp194 = New HisabSys.Controls.LabelSp()
        Me.LabelSp195 = New HisabSys.Controls.LabelSp()
        Me.LabelSp192 = New HisabSys.Controls.LabelSp()
        Me.LabelSp193 = New HisabSys.Controls.LabelSp()
        Me.LabelSp191 = New HisabSys.Controls.LabelSp()
        Me.LabelSp189 = New HisabSys.Controls.LabelSp()
        Me.LabelSp190 = New HisabSys.Controls.LabelSp()
        Me.LabelSp188 = New HisabSys.Controls.LabelSp()
        Me.LabelSp187 = New HisabSys.Controls.LabelSp()
        Me.LstView2 = New HisabSys.Controls.LstView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelSp185 = New HisabSys.Controls.LabelSp()
        Me.LabelSp186 = New HisabSys.Controls.LabelSp()
        Me.IsDosPrinterReady = New HisabSys.Controls.ChkBox()
        Me.IsPrinterON = New HisabSys.Controls.ChkBox()
        Me.LabelSp184 = New HisabSys.Controls.LabelSp()
        Me.TabSkins = New System.Windows.Forms.TabPage()
        Me.Label23 = New HisabSys.Controls.Label()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.LabelSp237 = New HisabSys.Controls.LabelSp()
        Me.LabelSp238 = New HisabSys.Controls.LabelSp()
        Me.LabelSp235 = New HisabSys.Controls.LabelSp()
        Me.LabelSp236 = New HisabSys.Controls.LabelSp()
        Me.LabelSp233 = New HisabSys.Controls.LabelSp()
        Me.LabelSp234 = New HisabSys.Controls.LabelSp()
        Me.LabelSp229 = New HisabSys.Controls.LabelSp()
        Me.LabelSp228 = New HisabSys.Controls.LabelSp()
        Me.Cbo1 = New HisabSys.Controls.Cbo()
        Me.PropertyGrid2 = New System.Windows.Forms.PropertyGrid()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.Panel6 = New HisabSys.Controls.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label22 = New HisabSys.Controls.Label()
        Me.Label21 = New HisabSys.Controls.Label()
        Me.Label9 = New HisabSys.Controls.Label()
        Me.LabelSp232 = New HisabSys.Controls.LabelSp()
        Me.Panel5 = New HisabSys.Controls.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label20 = New HisabSys.Controls.Label()
        Me.Label19 = New HisabSys.Controls.Label()
        Me.Label8 = New HisabSys.Controls.Label()
        Me.LabelSp231 = New HisabSys.Controls.LabelSp()
        Me.Panel4 = New HisabSys.Controls.Panel()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label18 = New HisabSys.Controls.Label()
        Me.Label17 = New HisabSys.Controls.Label()
        Me.Label7 = New HisabSys.Controls.Label()
        Me.LabelSp230 = New HisabSys.Controls.LabelSp()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label16 = New HisabSys.Controls.Label()
        Me.Label15 = New HisabSys.Controls.Label()
        Me.Label6 = New HisabSys.Controls.Label()
        Me.LabelSp227 = New HisabSys.Controls.LabelSp()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label14 = New HisabSys.Controls.Label()
        Me.Label13 = New HisabSys.Controls.Label()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.LabelSp226 = New HisabSys.Controls.LabelSp()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label12 = New HisabSys.Controls.Label()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.LabelSp225 = New HisabSys.Controls.LabelSp()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.LabelSp265 = New HisabSys.Controls.LabelSp()
        Me.LabelSp266 = New HisabSys.Controls.LabelSp()
        Me.LabelSp264 = New HisabSys.Controls.LabelSp()
        Me.LabelSp263 = New HisabSys.Controls.LabelSp()
        Me.LabelSp261 = New HisabSys.Controls.LabelSp()
        Me.LabelSp262 = New HisabSys.Controls.LabelSp()
        Me.IsRegistered = New HisabSys.Controls.ChkBox()
        Me.LabelSp260 = New HisabSys.Controls.LabelSp()
        Me.LabelSp259 = New HisabSys.Controls.LabelSp()
        Me.LabelSp258 = New HisabSys.Controls.LabelSp()
        Me.LabelSp257 = New HisabSys.Controls.LabelSp()
        Me.LabelSp256 = New HisabSys.Controls.LabelSp()
        Me.LabelSp255 = New HisabSys.Controls.LabelSp()
        Me.LabelSp254 = New HisabSys.Controls.LabelSp()
        Me.LabelSp253 = New HisabSys.Controls.LabelSp()
        Me.LabelSp252 = New HisabSys.Controls.LabelSp()
        Me.LabelSp251 = New HisabSys.Controls.LabelSp()
        Me.LabelSp250 = New HisabSys.Controls.LabelSp()
        Me.LabelSp249 = New HisabSys.Controls.LabelSp()
        Me.TxtBox6 = New HisabSys.Controls.TxtBox()
        Me.TxtBox5 = New HisabSys.Controls.TxtBox()
        Me.LabelSp248 = New HisabSys.Controls.LabelSp()
        Me.LabelSp239 = New HisabSys.Controls.LabelSp()
        Me.LabelSp240 = New HisabSys.Controls.LabelSp()
        Me.LabelSp247 = New HisabSys.Controls.LabelSp()
        Me.LabelSp246 = New HisabSys.Controls.LabelSp()
        Me.LabelSp245 = New HisabSys.Controls.LabelSp()
        Me.LabelSp244 = New HisabSys.Controls.LabelSp()
        Me.LabelSp243 = New HisabSys.Controls.LabelSp()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LabelSp297 = New HisabSys.Controls.LabelSp()
        Me.LabelSp298 = New HisabSys.Controls.LabelSp()
        Me.LabelSp299 = New HisabSys.Controls.LabelSp()
        Me.tabPgBusinessData = New System.Windows.Forms.TabPage()
        Me.GrpBox_oSQL = New HisabSys.Controls.GrpBox()
        Me.TcpIpFileExist = New HisabSys.Controls.ChkBox()
        Me.isCatalogMultiUser = New HisabSys.Controls.ChkBox()
        Me.LabelSp292 = New HisabSys.Controls.LabelSp()
        Me.LabelSp295 = New HisabSys.Controls.LabelSp()
        Me.IsExist = New HisabSys.Controls.ChkBox()
        Me.LabelSp294 = New HisabSys.Controls.LabelSp()
        Me.LstView5 = New HisabSys.Controls.LstView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelSp281 = New HisabSys.Controls.LabelSp()
        Me.isCurrentDbUpdated = New HisabSys.Controls.ChkBox()
        Me.LabelSp287 = New HisabSys.Controls.LabelSp()
        Me.LabelSp282 = New HisabSys.Controls.LabelSp()
        Me.LabelSp283 = New HisabSys.Controls.LabelSp()
        Me.isCatalogDbUpdated = New HisabSys.Controls.ChkBox()
        Me.LabelSp284 = New HisabSys.Controls.LabelSp()
        Me.LabelSp291 = New HisabSys.Controls.LabelSp()
        Me.LabelSp285 = New HisabSys.Controls.LabelSp()
        Me.LabelSp290 = New HisabSys.Controls.LabelSp()
        Me.LabelSp286 = New HisabSys.Controls.LabelSp()
        Me.LabelSp289 = New HisabSys.Controls.LabelSp()
        Me.LabelSp288 = New HisabSys.Controls.LabelSp()
        Me.LabelSp147 = New HisabSys.Controls.LabelSp()
        Me.LabelSp148 = New HisabSys.Controls.LabelSp()
        Me.LabelSp145 = New HisabSys.Controls.LabelSp()
        Me.LabelSp146 = New HisabSys.Controls.LabelSp()
        Me.LabelSp144 = New HisabSys.Controls.LabelSp()
        Me.LabelSp142 = New HisabSys.Controls.LabelSp()
        Me.LabelSp143 = New HisabSys.Controls.LabelSp()
        Me.LabelSp140 = New HisabSys.Controls.LabelSp()
        Me.LabelSp141 = New HisabSys.Controls.LabelSp()
        Me.LabelSp136 = New HisabSys.Controls.LabelSp()
        Me.LabelSp137 = New HisabSys.Controls.LabelSp()
        Me.LabelSp138 = New HisabSys.Controls.LabelSp()
        Me.LabelSp139 = New HisabSys.Controls.LabelSp()
        Me.LabelSp135 = New HisabSys.Controls.LabelSp()
        Me.LabelSp133 = New HisabSys.Controls.LabelSp()
        Me.LabelSp134 = New HisabSys.Controls.LabelSp()
        Me.LabelSp131 = New HisabSys.Controls.LabelSp()
        Me.LabelSp132 = New HisabSys.Controls.LabelSp()
        Me.LabelSp128 = New HisabSys.Controls.LabelSp()
        Me.LabelSp129 = New HisabSys.Controls.LabelSp()
        Me.LabelSp130 = New HisabSys.Controls.LabelSp()
        Me.IsInitiated = New HisabSys.Controls.ChkBox()
        Me.IsServer = New HisabSys.Controls.ChkBox()
        Me.TabDataMaster = New System.Windows.Forms.TabPage()
        Me.LabelSp157 = New HisabSys.Controls.LabelSp()
        Me.LabelSp156 = New HisabSys.Controls.LabelSp()
        Me.LabelSp155 = New HisabSys.Controls.LabelSp()
        Me.IsBusinessDb = New HisabSys.Controls.ChkBox()
        Me.LabelSp153 = New HisabSys.Controls.LabelSp()
        Me.LabelSp154 = New HisabSys.Controls.LabelSp()
        Me.LabelSp151 = New HisabSys.Controls.LabelSp()
        Me.LabelSp152 = New HisabSys.Controls.LabelSp()
        Me.LabelSp149 = New HisabSys.Controls.LabelSp()
        Me.LabelSp150 = New HisabSys.Controls.LabelSp()
        Me.TabConfig = New System.Windows.Forms.TabPage()
        Me.SupportFormClose = New HisabSys.Controls.ChkBox()
        Me.Panel7 = New HisabSys.Controls.Panel()
        Me.LabelSp280 = New HisabSys.Controls.LabelSp()
        Me.LabelSp279 = New HisabSys.Controls.LabelSp()
        Me.LabelSp278 = New HisabSys.Controls.LabelSp()
        Me.LabelSp277 = New HisabSys.Controls.LabelSp()
        Me.LabelSp276 = New HisabSys.Controls.LabelSp()
        Me.LabelSp274 = New HisabSys.Controls.LabelSp()
        Me.LabelSp275 = New HisabSys.Controls.LabelSp()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.LabelSp102 = New HisabSys.Controls.LabelSp()
        Me.SupportLogin = New HisabSys.Controls.ChkBox()
        Me.SupportCompanyOpen = New HisabSys.Controls.ChkBox()
        Me.LabelSp101 = New HisabSys.Controls.LabelSp()
        Me.LabelSp99 = New HisabSys.Controls.LabelSp()
        Me.LabelSp100 = New HisabSys.Controls.LabelSp()
        Me.LabelSp97 = New HisabSys.Controls.LabelSp()
        Me.LabelSp98 = New HisabSys.Controls.LabelSp()
        Me.LabelSp95 = New HisabSys.Controls.LabelSp()
        Me.LabelSp96 = New HisabSys.Controls.LabelSp()
        Me.LabelSp93 = New HisabSys.Controls.LabelSp()
        Me.LabelSp94 = New HisabSys.Controls.LabelSp()
        Me.LabelSp91 = New HisabSys.Controls.LabelSp()
        Me.LabelSp92 = New HisabSys.Controls.LabelSp()
        Me.LabelSp89 = New HisabSys.Controls.LabelSp()
        Me.LabelSp90 = New HisabSys.Controls.LabelSp()
        Me.LabelSp87 = New HisabSys.Controls.LabelSp()
        Me.LabelSp88 = New HisabSys.Controls.LabelSp()
        Me.LabelSp86 = New HisabSys.Controls.LabelSp()
        Me.LabelSp84 = New HisabSys.Controls.LabelSp()
        Me.LabelSp85 = New HisabSys.Controls.LabelSp()
        Me.LabelSp82 = New HisabSys.Controls.LabelSp()
        Me.LabelSp83 = New HisabSys.Controls.LabelSp()
        Me.LabelSp81 = New HisabSys.Controls.LabelSp()
        Me.LabelSp79 = New HisabSys.Controls.LabelSp()
        Me.LabelSp80 = New HisabSys.Controls.LabelSp()
        Me.LabelSp77 = New HisabSys.Controls.LabelSp()
        Me.LabelSp78 = New HisabSys.Controls.LabelSp()
        Me.LabelSp75 = New HisabSys.Controls.LabelSp()
        Me.LabelSp76 = New HisabSys.Controls.LabelSp()
        Me.LabelSp74 = New HisabSys.Controls.LabelSp()
        Me.LabelSp72 = New HisabSys.Controls.LabelSp()
        Me.LabelSp73 = New HisabSys.Controls.LabelSp()
        Me.LabelSp70 = New HisabSys.Controls.LabelSp()
        Me.LabelSp71 = New HisabSys.Controls.LabelSp()
        Me.LabelSp68 = New HisabSys.Controls.LabelSp()
        Me.LabelSp69 = New HisabSys.Controls.LabelSp()
        Me.LabelSp66 = New HisabSys.Controls.LabelSp()
        Me.LabelSp67 = New HisabSys.Controls.LabelSp()
        Me.LabelSp65 = New HisabSys.Controls.LabelSp()
        Me.LabelSp63 = New HisabSys.Controls.LabelSp()
        Me.LabelSp64 = New HisabSys.Controls.LabelSp()
        Me.LabelSp61 = New HisabSys.Controls.LabelSp()
        Me.LabelSp62 = New HisabSys.Controls.LabelSp()
        Me.LabelSp59 = New HisabSys.Controls.LabelSp()
        Me.LabelSp60 = New HisabSys.Controls.LabelSp()
        Me.LabelSp57 = New HisabSys.Controls.LabelSp()
        Me.LabelSp56 = New HisabSys.Controls.LabelSp()
        Me.LabelSp58 = New HisabSys.Controls.LabelSp()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnWinRepo = New System.Windows.Forms.Button()
        Me.btnDosRepo = New System.Windows.Forms.Button()
        Me.LabelSp300 = New HisabSys.Controls.LabelSp()
        Me.LabelSp301 = New HisabSys.Controls.LabelSp()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbControl1.SuspendLayout()
        Me.tabPgSystemData.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpBackcolor1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWallpaper1.SuspendLayout()
        Me.TabSystemData2.SuspendLayout()
        Me.TbControl2.SuspendLayout()
        Me.TabUser.SuspendLayout()
        Me.TabCompany.SuspendLayout()
        Me.TabReports.SuspendLayout()
        Me.TabSkins.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.tabPgBusinessData.SuspendLayout()
        Me.GrpBox_oSQL.SuspendLayout()
        Me.TabDataMaster.SuspendLayout()
        Me.TabConfig.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gold
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(206, 23)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "System Properties Viewer"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(47, 61)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 52)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(29, 762)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1205, 21)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Product Name, v"
        '
        'Label3
        '
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 463)
        Me.Label3.Name = "Label3"
        Me.Label3.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label3.RotateAngle = -90
        Me.Label3.Size = New System.Drawing.Size(16, 317)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Copyright"
        '
        'btnThememaker
        '
        Me.btnThememaker.BackColor = System.Drawing.Color.Transparent
        Me.btnThememaker.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnThememaker.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnThememaker.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnThememaker.Corners.All = CType(2, Short)
        Me.btnThememaker.Corners.LowerLeft = CType(2, Short)
        Me.btnThememaker.Corners.LowerRight = CType(2, Short)
        Me.btnThememaker.Corners.UpperLeft = CType(2, Short)
        Me.btnThememaker.Corners.UpperRight = CType(2, Short)
        Me.btnThememaker.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnThememaker.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnThememaker.ForeColor = System.Drawing.Color.White
        Me.btnThememaker.Location = New System.Drawing.Point(958, 48)
        Me.btnThememaker.Name = "btnThememaker"
        Me.btnThememaker.Shape = HisabSys.ZENVAREX.eShape.Ellipse
        Me.btnThememaker.Size = New System.Drawing.Size(27, 28)
        Me.btnThememaker.TabIndex = 97
        Me.btnThememaker.Text = "..."
        Me.btnThememaker.Tooltip.ModeOn = True
        Me.btnThememaker.Tooltip.Text = "Theme Maker"
        Me.btnThememaker.TooltipOn = True
        Me.btnThememaker.TooltipText = "Theme Maker"
        '
        'btnProjCodeGenerator
        '
        Me.btnProjCodeGenerator.BackColor = System.Drawing.Color.White
        Me.btnProjCodeGenerator.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnProjCodeGenerator.Border.Color = System.Drawing.Color.DimGray
        Me.btnProjCodeGenerator.Border.ModeOn = True
        Me.btnProjCodeGenerator.Corners.All = CType(0, Short)
        Me.btnProjCodeGenerator.Corners.LowerLeft = CType(0, Short)
        Me.btnProjCodeGenerator.Corners.LowerRight = CType(0, Short)
        Me.btnProjCodeGenerator.Corners.UpperLeft = CType(0, Short)
        Me.btnProjCodeGenerator.Corners.UpperRight = CType(0, Short)
        Me.btnProjCodeGenerator.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnProjCodeGenerator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnProjCodeGenerator.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnProjCodeGenerator.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnProjCodeGenerator.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnProjCodeGenerator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnProjCodeGenerator.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProjCodeGenerator.ForeColor = System.Drawing.Color.White
        Me.btnProjCodeGenerator.ImageIndex = 0
        Me.btnProjCodeGenerator.IsClicked = False
        Me.btnProjCodeGenerator.Location = New System.Drawing.Point(797, 46)
        Me.btnProjCodeGenerator.Name = "btnProjCodeGenerator"
        Me.btnProjCodeGenerator.Size = New System.Drawing.Size(152, 29)
        Me.btnProjCodeGenerator.TabIndex = 102
        Me.btnProjCodeGenerator.Text = "Project code generator"
        Me.btnProjCodeGenerator.UseVisualStyleBackColor = False
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.White
        Me.btnRemove.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnRemove.Border.Color = System.Drawing.Color.DimGray
        Me.btnRemove.Border.ModeOn = True
        Me.btnRemove.Corners.All = CType(0, Short)
        Me.btnRemove.Corners.LowerLeft = CType(0, Short)
        Me.btnRemove.Corners.LowerRight = CType(0, Short)
        Me.btnRemove.Corners.UpperLeft = CType(0, Short)
        Me.btnRemove.Corners.UpperRight = CType(0, Short)
        Me.btnRemove.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Red
        Me.btnRemove.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRemove.FillColor.FillColorA = System.Drawing.Color.Crimson
        Me.btnRemove.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnRemove.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnRemove.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.ForeColor = System.Drawing.Color.White
        Me.btnRemove.ImageIndex = 0
        Me.btnRemove.IsClicked = False
        Me.btnRemove.Location = New System.Drawing.Point(1056, 14)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(104, 31)
        Me.btnRemove.TabIndex = 103
        Me.btnRemove.Text = "Resset To Trial"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'TbControl1
        '
        Me.TbControl1.Controls.Add(Me.tabPgSystemData)
        Me.TbControl1.Controls.Add(Me.TabSystemData2)
        Me.TbControl1.Controls.Add(Me.tabPgBusinessData)
        Me.TbControl1.Controls.Add(Me.TabDataMaster)
        Me.TbControl1.Controls.Add(Me.TabConfig)
        Me.TbControl1.HotTrack = True
        Me.TbControl1.ItemSize = New System.Drawing.Size(200, 35)
        Me.TbControl1.Location = New System.Drawing.Point(29, 119)
        Me.TbControl1.Name = "TbControl1"
        Me.TbControl1.SelectedIndex = 0
        Me.TbControl1.Size = New System.Drawing.Size(1186, 635)
        Me.TbControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TbControl1.TabBackColor = System.Drawing.Color.White
        Me.TbControl1.TabIndex = 106
        Me.TbControl1.TabSelectdForeColor = System.Drawing.Color.Empty
        '
        'tabPgSystemData
        '
        Me.tabPgSystemData.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabPgSystemData.Controls.Add(Me.IsCompleteFree)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp296)
        Me.tabPgSystemData.Controls.Add(Me.ZTemp)
        Me.tabPgSystemData.Controls.Add(Me.TableLayoutPanel1)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp267)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp268)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp269)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp270)
        Me.tabPgSystemData.Controls.Add(Me.z_user)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp242)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp241)
        Me.tabPgSystemData.Controls.Add(Me.WallpaperOn)
        Me.tabPgSystemData.Controls.Add(Me.WallColorsOn)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp224)
        Me.tabPgSystemData.Controls.Add(Me.IsSpZPermitDt)
        Me.tabPgSystemData.Controls.Add(Me.IsSpZDevLoc)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp112)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp113)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp104)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp105)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp106)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp107)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp108)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp109)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp110)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp111)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp103)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp55)
        Me.tabPgSystemData.Controls.Add(Me.MonitorIsOk)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp53)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp54)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp49)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp50)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp51)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp52)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp47)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp48)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp45)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp46)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp43)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp44)
        Me.tabPgSystemData.Controls.Add(Me.EnableVisualStyles)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp37)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp38)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp39)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp40)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp41)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp42)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp35)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp36)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp29)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp30)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp31)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp32)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp33)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp34)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp27)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp28)
        Me.tabPgSystemData.Controls.Add(Me.CenturyOn)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp25)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp26)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp23)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp24)
        Me.tabPgSystemData.Controls.Add(Me.IsServerUsr)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp19)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp20)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp17)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp18)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp15)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp16)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp13)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp14)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp12)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp10)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp11)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp8)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp9)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp6)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp7)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp4)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp5)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp3)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp2)
        Me.tabPgSystemData.Controls.Add(Me.LabelSp1)
        Me.tabPgSystemData.Controls.Add(Me.IsMainFormShown)
        Me.tabPgSystemData.Controls.Add(Me.IsRunFromAppFolder)
        Me.tabPgSystemData.Controls.Add(Me.IsSetCulture)
        Me.tabPgSystemData.Controls.Add(Me.grpBackcolor1)
        Me.tabPgSystemData.Controls.Add(Me.grpWallpaper1)
        Me.tabPgSystemData.Location = New System.Drawing.Point(4, 39)
        Me.tabPgSystemData.Name = "tabPgSystemData"
        Me.tabPgSystemData.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgSystemData.Size = New System.Drawing.Size(1178, 592)
        Me.tabPgSystemData.TabIndex = 0
        Me.tabPgSystemData.Text = "SystemData"
        '
        'IsCompleteFree
        '
        Me.IsCompleteFree.BackColor = System.Drawing.Color.Transparent
        Me.IsCompleteFree.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsCompleteFree.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsCompleteFree.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsCompleteFree.Enabled = False
        Me.IsCompleteFree.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsCompleteFree.Location = New System.Drawing.Point(26, 143)
        Me.IsCompleteFree.Name = "IsCompleteFree"
        Me.IsCompleteFree.Size = New System.Drawing.Size(97, 18)
        Me.IsCompleteFree.TabIndex = 209
        Me.IsCompleteFree.Text = "IsCompleteFree"
        Me.IsCompleteFree.TextForNormal = "IsCompleteFree"
        Me.IsCompleteFree.UseVisualStyleBackColor = False
        '
        'LabelSp296
        '
        Me.LabelSp296.AutoSize = True
        Me.LabelSp296.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp296.Location = New System.Drawing.Point(598, 240)
        Me.LabelSp296.Name = "LabelSp296"
        Me.LabelSp296.Size = New System.Drawing.Size(68, 13)
        Me.LabelSp296.TabIndex = 208
        Me.LabelSp296.Text = "IP Address"
        '
        'ZTemp
        '
        Me.ZTemp.BackColor = System.Drawing.Color.Transparent
        Me.ZTemp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ZTemp.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ZTemp.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ZTemp.Enabled = False
        Me.ZTemp.Location = New System.Drawing.Point(1075, 538)
        Me.ZTemp.Name = "ZTemp"
        Me.ZTemp.Size = New System.Drawing.Size(91, 20)
        Me.ZTemp.TabIndex = 207
        Me.ZTemp.Text = "ZTemp"
        Me.ZTemp.TextForNormal = "ZTemp"
        Me.ZTemp.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.77193!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.22807!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 135.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label30, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelSp293, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label29, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelSp271, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label28, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelSp273, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelSp272, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label25, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label26, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label24, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label27, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label31, 2, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(597, 507)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(465, 80)
        Me.TableLayoutPanel1.TabIndex = 206
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label30.Location = New System.Drawing.Point(144, 60)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(52, 16)
        Me.Label30.TabIndex = 214
        Me.Label30.Text = "Label30"
        '
        'LabelSp293
        '
        Me.LabelSp293.AutoSize = True
        Me.LabelSp293.ForeColor = System.Drawing.Color.Green
        Me.LabelSp293.Location = New System.Drawing.Point(3, 60)
        Me.LabelSp293.Name = "LabelSp293"
        Me.LabelSp293.Size = New System.Drawing.Size(79, 16)
        Me.LabelSp293.TabIndex = 213
        Me.LabelSp293.Text = "HisabSAP.dll"
        Me.LabelSp293.Tooltip.ModeOn = True
        Me.LabelSp293.Tooltip.Text = "Application framework"
        Me.LabelSp293.TooltipOn = True
        Me.LabelSp293.TooltipText = "Application framework"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label29.Location = New System.Drawing.Point(208, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(52, 16)
        Me.Label29.TabIndex = 212
        Me.Label29.Text = "Label29"
        '
        'LabelSp271
        '
        Me.LabelSp271.AutoSize = True
        Me.LabelSp271.ForeColor = System.Drawing.Color.Green
        Me.LabelSp271.Location = New System.Drawing.Point(3, 0)
        Me.LabelSp271.Name = "LabelSp271"
        Me.LabelSp271.Size = New System.Drawing.Size(76, 16)
        Me.LabelSp271.TabIndex = 203
        Me.LabelSp271.Text = "HisabSys.dll"
        Me.LabelSp271.Tooltip.ModeOn = True
        Me.LabelSp271.Tooltip.Text = "Application framework"
        Me.LabelSp271.TooltipOn = True
        Me.LabelSp271.TooltipText = "Application framework"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label28.Location = New System.Drawing.Point(208, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(52, 16)
        Me.Label28.TabIndex = 211
        Me.Label28.Text = "Label28"
        '
        'LabelSp273
        '
        Me.LabelSp273.AutoSize = True
        Me.LabelSp273.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelSp273.Location = New System.Drawing.Point(3, 40)
        Me.LabelSp273.Name = "LabelSp273"
        Me.LabelSp273.Size = New System.Drawing.Size(135, 20)
        Me.LabelSp273.TabIndex = 205
        Me.LabelSp273.Text = "ApplicationLevelTwo.dll"
        Me.LabelSp273.Tooltip.ModeOn = True
        Me.LabelSp273.Tooltip.Text = "Second level application framework rectifier"
        Me.LabelSp273.TooltipOn = True
        Me.LabelSp273.TooltipText = "Second level application framework rectifier"
        '
        'LabelSp272
        '
        Me.LabelSp272.AutoSize = True
        Me.LabelSp272.ForeColor = System.Drawing.Color.Green
        Me.LabelSp272.Location = New System.Drawing.Point(3, 20)
        Me.LabelSp272.Name = "LabelSp272"
        Me.LabelSp272.Size = New System.Drawing.Size(94, 16)
        Me.LabelSp272.TabIndex = 204
        Me.LabelSp272.Text = "Application.Exe"
        Me.LabelSp272.Tooltip.ModeOn = True
        Me.LabelSp272.Tooltip.Text = "Application executable"
        Me.LabelSp272.TooltipOn = True
        Me.LabelSp272.TooltipText = "Application executable"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label25.Location = New System.Drawing.Point(144, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(52, 16)
        Me.Label25.TabIndex = 208
        Me.Label25.Text = "Label25"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Purple
        Me.Label26.Location = New System.Drawing.Point(144, 40)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 16)
        Me.Label26.TabIndex = 209
        Me.Label26.Text = "Label26"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label24.Location = New System.Drawing.Point(144, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 16)
        Me.Label24.TabIndex = 207
        Me.Label24.Text = "Label24"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label27.Location = New System.Drawing.Point(208, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(52, 16)
        Me.Label27.TabIndex = 210
        Me.Label27.Text = "Label27"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label31.Location = New System.Drawing.Point(208, 60)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(52, 16)
        Me.Label31.TabIndex = 215
        Me.Label31.Text = "Label31"
        '
        'LabelSp267
        '
        Me.LabelSp267.BackColor = System.Drawing.Color.White
        Me.LabelSp267.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp267.Location = New System.Drawing.Point(133, 78)
        Me.LabelSp267.Name = "LabelSp267"
        Me.LabelSp267.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp267.TabIndex = 200
        Me.LabelSp267.Text = "LabelSp267"
        '
        'LabelSp268
        '
        Me.LabelSp268.AutoSize = True
        Me.LabelSp268.Location = New System.Drawing.Point(26, 79)
        Me.LabelSp268.Name = "LabelSp268"
        Me.LabelSp268.Size = New System.Drawing.Size(74, 16)
        Me.LabelSp268.TabIndex = 199
        Me.LabelSp268.Text = "solar_serial"
        '
        'LabelSp269
        '
        Me.LabelSp269.BackColor = System.Drawing.Color.White
        Me.LabelSp269.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp269.Location = New System.Drawing.Point(104, 164)
        Me.LabelSp269.Name = "LabelSp269"
        Me.LabelSp269.Size = New System.Drawing.Size(290, 20)
        Me.LabelSp269.TabIndex = 202
        Me.LabelSp269.Text = "LabelSp269"
        Me.LabelSp269.Visible = False
        '
        'LabelSp270
        '
        Me.LabelSp270.AutoSize = True
        Me.LabelSp270.Location = New System.Drawing.Point(26, 164)
        Me.LabelSp270.Name = "LabelSp270"
        Me.LabelSp270.Size = New System.Drawing.Size(69, 16)
        Me.LabelSp270.TabIndex = 201
        Me.LabelSp270.Text = "Unlock Key"
        Me.LabelSp270.Visible = False
        '
        'z_user
        '
        Me.z_user.BackColor = System.Drawing.Color.Transparent
        Me.z_user.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.z_user.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.z_user.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.z_user.Enabled = False
        Me.z_user.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.z_user.ForeColor = System.Drawing.Color.Green
        Me.z_user.Location = New System.Drawing.Point(1074, 560)
        Me.z_user.Name = "z_user"
        Me.z_user.Size = New System.Drawing.Size(92, 20)
        Me.z_user.TabIndex = 186
        Me.z_user.Text = "z_user"
        Me.z_user.TextForNormal = "z_user"
        Me.z_user.UseVisualStyleBackColor = False
        '
        'LabelSp242
        '
        Me.LabelSp242.BackColor = System.Drawing.Color.White
        Me.LabelSp242.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp242.Location = New System.Drawing.Point(133, 122)
        Me.LabelSp242.Name = "LabelSp242"
        Me.LabelSp242.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp242.TabIndex = 185
        Me.LabelSp242.Text = "LabelSp242"
        '
        'LabelSp241
        '
        Me.LabelSp241.AutoSize = True
        Me.LabelSp241.Location = New System.Drawing.Point(26, 123)
        Me.LabelSp241.Name = "LabelSp241"
        Me.LabelSp241.Size = New System.Drawing.Size(99, 16)
        Me.LabelSp241.TabIndex = 184
        Me.LabelSp241.Text = "ActivationStatus"
        '
        'WallpaperOn
        '
        Me.WallpaperOn.BackColor = System.Drawing.Color.Transparent
        Me.WallpaperOn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.WallpaperOn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.WallpaperOn.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.WallpaperOn.Enabled = False
        Me.WallpaperOn.Location = New System.Drawing.Point(410, 533)
        Me.WallpaperOn.Name = "WallpaperOn"
        Me.WallpaperOn.Size = New System.Drawing.Size(162, 20)
        Me.WallpaperOn.TabIndex = 183
        Me.WallpaperOn.Text = "WallpaperOn"
        Me.WallpaperOn.TextForNormal = "WallpaperOn"
        Me.WallpaperOn.UseVisualStyleBackColor = False
        '
        'WallColorsOn
        '
        Me.WallColorsOn.BackColor = System.Drawing.Color.Transparent
        Me.WallColorsOn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.WallColorsOn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.WallColorsOn.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.WallColorsOn.Enabled = False
        Me.WallColorsOn.Location = New System.Drawing.Point(410, 559)
        Me.WallColorsOn.Name = "WallColorsOn"
        Me.WallColorsOn.Size = New System.Drawing.Size(162, 20)
        Me.WallColorsOn.TabIndex = 182
        Me.WallColorsOn.Text = "WallColorsOn"
        Me.WallColorsOn.TextForNormal = "WallColorsOn"
        Me.WallColorsOn.UseVisualStyleBackColor = False
        '
        'LabelSp224
        '
        Me.LabelSp224.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp224.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp224.Location = New System.Drawing.Point(308, 514)
        Me.LabelSp224.Name = "LabelSp224"
        Me.LabelSp224.Size = New System.Drawing.Size(264, 16)
        Me.LabelSp224.TabIndex = 181
        Me.LabelSp224.Text = "MainForm"
        '
        'IsSpZPermitDt
        '
        Me.IsSpZPermitDt.BackColor = System.Drawing.Color.Transparent
        Me.IsSpZPermitDt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsSpZPermitDt.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsSpZPermitDt.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsSpZPermitDt.Enabled = False
        Me.IsSpZPermitDt.Location = New System.Drawing.Point(129, 144)
        Me.IsSpZPermitDt.Name = "IsSpZPermitDt"
        Me.IsSpZPermitDt.Size = New System.Drawing.Size(153, 20)
        Me.IsSpZPermitDt.TabIndex = 180
        Me.IsSpZPermitDt.Text = "IsSpZPermitDt"
        Me.IsSpZPermitDt.TextForNormal = "IsSpZPermitDt"
        Me.IsSpZPermitDt.UseVisualStyleBackColor = False
        '
        'IsSpZDevLoc
        '
        Me.IsSpZDevLoc.BackColor = System.Drawing.Color.Transparent
        Me.IsSpZDevLoc.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsSpZDevLoc.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsSpZDevLoc.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsSpZDevLoc.Enabled = False
        Me.IsSpZDevLoc.Location = New System.Drawing.Point(423, 207)
        Me.IsSpZDevLoc.Name = "IsSpZDevLoc"
        Me.IsSpZDevLoc.Size = New System.Drawing.Size(150, 20)
        Me.IsSpZDevLoc.TabIndex = 179
        Me.IsSpZDevLoc.Text = "IsSpZDevLoc"
        Me.IsSpZDevLoc.TextForNormal = "IsSpZDevLoc"
        Me.IsSpZDevLoc.UseVisualStyleBackColor = False
        '
        'LabelSp112
        '
        Me.LabelSp112.BackColor = System.Drawing.Color.White
        Me.LabelSp112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp112.Location = New System.Drawing.Point(704, 461)
        Me.LabelSp112.Name = "LabelSp112"
        Me.LabelSp112.Size = New System.Drawing.Size(361, 20)
        Me.LabelSp112.TabIndex = 178
        Me.LabelSp112.Text = "LabelSp112"
        '
        'LabelSp113
        '
        Me.LabelSp113.AutoSize = True
        Me.LabelSp113.Location = New System.Drawing.Point(597, 461)
        Me.LabelSp113.Name = "LabelSp113"
        Me.LabelSp113.Size = New System.Drawing.Size(97, 16)
        Me.LabelSp113.TabIndex = 177
        Me.LabelSp113.Text = "PathWallPapers"
        '
        'LabelSp104
        '
        Me.LabelSp104.BackColor = System.Drawing.Color.White
        Me.LabelSp104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp104.Location = New System.Drawing.Point(424, 465)
        Me.LabelSp104.Name = "LabelSp104"
        Me.LabelSp104.Size = New System.Drawing.Size(149, 37)
        Me.LabelSp104.TabIndex = 176
        Me.LabelSp104.Text = "LabelSp104"
        '
        'LabelSp105
        '
        Me.LabelSp105.AutoSize = True
        Me.LabelSp105.Location = New System.Drawing.Point(317, 465)
        Me.LabelSp105.Name = "LabelSp105"
        Me.LabelSp105.Size = New System.Drawing.Size(74, 16)
        Me.LabelSp105.TabIndex = 175
        Me.LabelSp105.Text = "TableStruct"
        '
        'LabelSp106
        '
        Me.LabelSp106.BackColor = System.Drawing.Color.White
        Me.LabelSp106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp106.Location = New System.Drawing.Point(424, 443)
        Me.LabelSp106.Name = "LabelSp106"
        Me.LabelSp106.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp106.TabIndex = 174
        Me.LabelSp106.Text = "LabelSp106"
        '
        'LabelSp107
        '
        Me.LabelSp107.AutoSize = True
        Me.LabelSp107.Location = New System.Drawing.Point(317, 443)
        Me.LabelSp107.Name = "LabelSp107"
        Me.LabelSp107.Size = New System.Drawing.Size(32, 16)
        Me.LabelSp107.TabIndex = 173
        Me.LabelSp107.Text = "Pwd"
        '
        'LabelSp108
        '
        Me.LabelSp108.BackColor = System.Drawing.Color.White
        Me.LabelSp108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp108.Location = New System.Drawing.Point(424, 421)
        Me.LabelSp108.Name = "LabelSp108"
        Me.LabelSp108.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp108.TabIndex = 172
        Me.LabelSp108.Text = "LabelSp108"
        '
        'LabelSp109
        '
        Me.LabelSp109.AutoSize = True
        Me.LabelSp109.Location = New System.Drawing.Point(317, 421)
        Me.LabelSp109.Name = "LabelSp109"
        Me.LabelSp109.Size = New System.Drawing.Size(73, 16)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
End Namespace
