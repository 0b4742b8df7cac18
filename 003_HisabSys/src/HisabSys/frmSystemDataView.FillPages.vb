' Fills the pages of a diagnostic view form by copying settings from shared application objects
' (Authentication.Master, SystemData, BusinessData, DataMaster and Reports) into labels, check
' boxes, list views and text boxes. Each private routine covers one page or group and reads its
' values when called, so the form shows whatever those objects hold at that moment. Most routines
' share the isUserDepend flag, which decides whether passwords, keys, connection strings and table
' structures are shown or replaced with PWD_STAR or a run of asterisks. Some routines also change
' the form itself by removing group boxes, hiding lists or appending list rows, so the designer
' controls must already exist when they run.
Imports HisabSys.oLIB
Imports oBASE = HisabSys.oFormBase
Imports FRM = HisabSys.frmSystemDataView

Namespace HisabSys
  Partial Class frmSystemDataView
    Inherits oBASE
    ''' <summary>
    ''' Fills the main system page with authentication values, product and path settings, cultures,
    ''' screen sizes, start-up flags and company table settings. It then either fills or removes the
    ''' wallpaper and back-colour group boxes, depending on the main form's flags.
    ''' </summary>
    Private Sub page1()

      LabelSp2.Text = Authentication.Master.Permit_Dt

      LabelSp4.Text = Authentication.Master.AuthoringMode.ToString

      ' The key value is masked when isUserDepend is set; the same test guards the other secret
      ' values further down.
      If isUserDepend Then
        LabelSp6.Text = PWD_STAR
      Else
        LabelSp6.Text = Authentication.Master.cKeyValue.ToString
      End If

      LabelSp242.Text = Authentication.Master.ActivationStatus.ToString
      IsSpZPermitDt.Checked = Authentication.Master.IsSpZPermitDt

      ' Red marks the flag when it is set; otherwise the check box keeps its designer colour.
      If Authentication.Master.IsSpZPermitDt = True Then
        IsSpZPermitDt.ForeColor = Color.Red
      End If

      LabelSp8.Text = SystemData.Master.ProductName

      LabelSp10.Text = SystemData.Master.DevMediaLOC
      IsSpZDevLoc.Checked = SystemData.Master.IsSpZDevLoc
      If SystemData.Master.IsSpZDevLoc Then
        IsSpZDevLoc.ForeColor = Color.Red
      End If
      LabelSp13.Text = SystemData.Master.MyDrive
      LabelSp15.Text = SystemData.Master.MyServer
      LabelSp17.Text = SystemData.Master.CurDir
      LabelSp19.Text = SystemData.Master.HisabHome

      LabelSp23.Text = SystemData.Master.CurrentCulture.Name
      LabelSp25.Text = SystemData.Master.SystemCulture.Name

      CenturyOn.Checked = SystemData.Master.CenturyOn
      LabelSp27.Text = SystemData.Master.Default_dt.ToString(Dates.Formats.Auto)

      LabelSp29.Text = SystemData.Master.BINPath
      LabelSp31.Text = SystemData.Master.SysPath

      LabelSp33.Text = SystemData.Master.RootDataPath
      LabelSp35.Text = SystemData.Master.PicturePath
      LabelSp37.Text = SystemData.Master.ReportsPath
      LabelSp39.Text = SystemData.Master.ReportsDosPath
      LabelSp41.Text = SystemData.Master.ExportsPath
      LabelSp112.Text = SystemData.WallPaper.PathWallPapers

      LabelSp43.Text = SystemData.Master.SystemDatabaseType.ToString
      LabelSp45.Text = SystemData.Master.SkinType.ToString

      LabelSp47.Text = SystemData.Master.Theme.ToString

      ' Each size is written as one text, so a 1920 by 1080 preference gives "W=1920, H=1080". The
      ' two size labels below use the same layout, so the three can be compared side by side.
      LabelSp49.Text = "W=" & SystemData.Master.MonitorSizePref.Width.ToString & ", " &
                "H=" & SystemData.Master.MonitorSizePref.Height.ToString

      LabelSp51.Text = "W=" & SystemData.Master.MonitorSize.Width.ToString & ", " &
               "H=" & SystemData.Master.MonitorSize.Height.ToString

      LabelSp53.Text = "W=" & SystemData.Master.ScreenWorkArea.Width.ToString & ", " &
               "H=" & SystemData.Master.ScreenWorkArea.Height.ToString
      MonitorIsOk.Checked = SystemData.Master.MonitorIsOk

      ' Wallpaper names and both previews are filled only when WallColorsOn is set; otherwise
      ' grpWallpaper1 is taken off tabPgSystemData, so later code must not expect it there.
      If SystemData.MainForm.WallColorsOn Then
        LabelSp21.Text = SystemData.WallPaper.PicFileNmDefa
        LabelSp114.Text = SystemData.WallPaper.PicFileName
        LabelSp116.Text = SystemData.WallPaper.Position.ToString

        With GuiWallPaper1
          ' GuiWallPaper1 previews the current picture and GuiWallPaper2 the default one, both
          ' with the same position setting, so the two can be compared.
          .SetImage(SystemData.WallPaper.PicFileName, SystemData.WallPaper.Position)
        End With

        With GuiWallPaper2
          .SetImage(SystemData.WallPaper.PicFileNmDefa, SystemData.WallPaper.Position)
        End With
        ByBackPanel.Checked = SystemData.WallPaper.ByBackPanel
      Else
        tabPgSystemData.Controls.Remove(grpWallpaper1)
      End If

      EnableVisualStyles.Checked = SystemData.Master.EnableVisualStyles
      IsSetCulture.Checked = SystemData.Master.IsSetCulture
      IsRunFromAppFolder.Checked = SystemData.Master.IsRunFromAppFolder
      IsMainFormShown.Checked = SystemData.Master.IsMainFormShown
      IsServerUsr.Checked = SystemData.Master.IsServerUsr

      LabelSp110.Text = SystemData.Master.CompanyData.DbFileName
      LabelSp108.Text = SystemData.Master.CompanyData.TableName

      ' The company table password and table structure are masked together under the same flag.
      If isUserDepend Then
        LabelSp106.Text = PWD_STAR
        LabelSp104.Text = PWD_STAR
      Else
        LabelSp106.Text = SystemData.Master.CompanyData.Pwd
        LabelSp104.Text = SystemData.Master.CompanyData.TableStruct
      End If


      ' Back-colour previews and the four fill colours are shown only when WallpaperOn is set;
      ' otherwise grpBackcolor1 is removed from the tab page.
      If SystemData.MainForm.WallpaperOn Then
        SystemData.WallColors.PreviewDefault(PictureBox4)
        SystemData.WallColors.PreviewCurrent(PictureBox3)

        lblNoColor.Visible = SystemData.WallColors.Current.IsNoColor
        lblFillColor.BackColor = SystemData.WallColors.FillColor
        lblFillColorA.BackColor = SystemData.WallColors.FillColorA
        lblFillColorB.BackColor = SystemData.WallColors.FillColorB
        lblFillColorC.BackColor = SystemData.WallColors.FillColorC

        LabelSp122.Text = SystemData.WallColors.FillType.ToString
        LabelSp124.Text = SystemData.WallColors.FillTypeLinear.ToString

        ' BackPanel can be Nothing, so it is tested first, because reading Visible on it would
        ' throw. The label then reads Nothing, Visible or Hiden exactly as written.
        If SystemData.WallColors.BackPanel Is Nothing Then
          LabelSp126.Text = "Nothing"
        Else
          LabelSp126.Text = IIf(SystemData.WallColors.BackPanel.Visible = True, "Visible", "Hiden")
        End If


      Else
        tabPgSystemData.Controls.Remove(grpBackcolor1)
      End If
      ' These two check boxes are set outside both branches, so they are filled whichever branch
      ' ran above.
      WallpaperOn.Checked = SystemData.MainForm.WallpaperOn
      WallColorsOn.Checked = SystemData.MainForm.WallColorsOn

    End Sub
    ''' <summary>
    ''' Fills the contact group with the stored land line and SMS numbers.
    ''' </summary>
    Private Sub page2_others()

      LabelSp297.Text = SystemData.Master.PhoneLand
      LabelSp300.Text = SystemData.Master.PhoneSms
    End Sub
    ''' <summary>
    ''' Fills the user page with current and previous user identities, the power and admin flags,
    ''' and the two group lists. It also builds two tab-aligned summaries of the user record and its
    ''' storage, and sets one check box per role flag.
    ''' </summary>
    Private Sub page2_user()
      LabelSp204.Text = SystemData.User.Master.CurUserGroup.ToString
      LabelSp214.Text = SystemData.User.Master.PrevUserIDn
      LabelSp212.Text = SystemData.User.Master.CurUserIDn
      LabelSp210.Text = SystemData.User.Master.CurUserName
      LabelSp208.Text = SystemData.User.Master.IdField
      LabelSp206.Text = SystemData.User.Master.NameField
      LabelSp202.Text = SystemData.User.Master.GenHelper


      If isUserDepend Then
        LabelSp222.Text = PWD_STAR
      Else
        LabelSp222.Text = SystemData.User.Master.UserEnteredPwd
      End If


      IsPowerUser.Checked = SystemData.User.Master.IsPowerUser
      IsAdminUserPresent.Checked = SystemData.User.Master.IsAdminUserPresent

      ' The lists are bound through DataSource rather than filled item by item, so they show
      ' whatever aUsrGroup and aUsrGroupControl hold when this runs.
      LstView3.DataSource = SystemData.User.Master.aUsrGroup
      LstView4.DataSource = SystemData.User.Master.aUsrGroupControl
      ' Each summary line is the label, one or two tabs, the value and a line break. Short labels
      ' such as "Name" get two tabs and long ones such as PwdProtected get one, so the values line
      ' up in a column.
      Dim lines = ""
      With SystemData.User.Master.Info
        lines &= "Name" & vbTab & vbTab & .Name & vbCrLf
        lines &= "cID" & vbTab & vbTab & .cID & vbCrLf
        lines &= "nID" & vbTab & vbTab & .nID.ToString & vbCrLf
        ' A password is masked only on the branch where IsEmpty is false and isUserDepend is set.
        ' On the IsEmpty branch the value is written as it is in both modes.
        If IsEmpty(.Pwd) = False Then
          If isUserDepend Then
            lines &= "Pwd" & vbTab & vbTab & "***************" & vbCrLf
          Else
            lines &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
          End If
        Else
          lines &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
        End If
        lines &= "PwdProtected" & vbTab & .PwdProtected.ToString & vbCrLf
        lines &= "Group" & vbTab & vbTab & .Group.ToString & vbCrLf
        lines &= "GroupDescription" & vbTab & .GroupDescription & vbCrLf
        lines &= "GUID" & vbTab & vbTab & .GUID & vbCrLf
        lines &= "PrevIDn" & vbTab & vbTab & .PrevIDn.ToString & vbCrLf
      End With
      TxtBox3.Text = lines

      Dim lines1 = ""
      With SystemData.User.Master.UserData
        lines1 &= "DatabaseType" & vbTab & .DatabaseType.ToString & vbCrLf
        lines1 &= "DbFileName" & vbTab & .DbFileName & vbCrLf
        lines1 &= "TableName" & vbTab & .TableName & vbCrLf
        If IsEmpty(.Pwd) = False Then
          If isUserDepend Then
            lines1 &= "Pwd" & vbTab & vbTab & "***************" & vbCrLf
          Else
            lines1 &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
          End If
        Else
          lines1 &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
        End If
        ' Unlike the password, the connection string has no emptiness test: isUserDepend alone
        ' decides whether it is masked.
        If isUserDepend Then
          lines1 &= "ConnString" & vbTab & "***************" & vbCrLf
        Else
          lines1 &= "ConnString" & vbTab & .ConnString & vbCrLf
        End If
      End With
      TxtBox4.Text = lines1

      ' Sets one check box per role flag, copied straight from SystemData.User.Role using matching
      ' names.
      IsAdminUsr.Checked = SystemData.User.Role.IsAdminUsr
      IsAdminUsrCoOpen.Checked = SystemData.User.Role.IsAdminUsrCoOpen
      IsAdminUsrNoCoOpen.Checked = SystemData.User.Role.IsAdminUsrNoCoOpen
      IsSysUSR.Checked = SystemData.User.Role.IsSysUSR
      IsSysUsrCoOpen.Checked = SystemData.User.Role.IsSysUsrCoOpen
      IsSysUsrNoCoOpen.Checked = SystemData.User.Role.IsSysUsrNoCoOpen
      IsSysNoAdminUSR.Checked = SystemData.User.Role.IsSysNoAdminUSR
      IsSysNoAdminCoOpen.Checked = SystemData.User.Role.IsSysNoAdminCoOpen
      IsSysNoAdminNoCoOpen.Checked = SystemData.User.Role.IsSysNoAdminNoCoOpen
      'operators
      IsOperatorUSR.Checked = SystemData.User.Role.IsOperatorUSR
      IsOperatorUsrCoOpen.Checked = SystemData.User.Role.IsOperatorUsrCoOpen
      IsOperatorUsrNoCoOpen.Checked = SystemData.User.Role.IsOperatorUsrNoCoOpen


    End Sub
    ''' <summary>
    ''' Fills the company page with codes, counts, open status and sort settings, the company record
    ''' and its storage as two tab-aligned summaries, and the lock and validity flags. On SQL Server
    ''' it also lists the company databases.
    ''' </summary>
    Private Sub page2_company()
      LabelSp159.Text = SystemData.Company.Master.LastCode
      LabelSp161.Text = SystemData.Company.Master.CurCode
      LabelSp163.Text = SystemData.Company.Master.CoCount
      LabelSp165.Text = SystemData.Company.Master.IdField
      LabelSp167.Text = SystemData.Company.Master.NameField
      LabelSp169.Text = SystemData.Company.Master.CompanyOpenStatus.ToString
      LabelSp171.Text = SystemData.Company.Master.Sort.ToString
      LabelSp173.Text = SystemData.Company.Master.SaveTimeErr.ToString

      Dim lines = ""
      With SystemData.Company.Master.Info
        lines &= "Name" & vbTab & vbTab & .Name & vbCrLf
        lines &= "Code" & vbTab & vbTab & .Code & vbCrLf
        If IsEmpty(.Pwd) = False Then
          If isUserDepend Then
            lines &= "Pwd" & vbTab & vbTab & "***************" & vbCrLf
          Else
            lines &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
          End If
        Else
          lines &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
        End If

        lines &= "Address1" & vbTab & vbTab & .Address1 & vbCrLf
        lines &= "Address2" & vbTab & vbTab & .Address2 & vbCrLf
        lines &= "Address3" & vbTab & vbTab & .Address3 & vbCrLf
        lines &= "Address4" & vbTab & vbTab & .Address4 & vbCrLf
        ' All five company dates use the ddMMyyyy format from Dates.Formats, so they share one
        ' layout.
        lines &= "OpeningDt" & vbTab & .OpeningDt.ToString(Dates.Formats.ddMMyyyy) & vbCrLf
        lines &= "ClosingDt" & vbTab & vbTab & .ClosingDt.ToString(Dates.Formats.ddMMyyyy) & vbCrLf
        lines &= "dl_no" & vbTab & vbTab & .dl_no & vbCrLf
        lines &= "dl_dt" & vbTab & vbTab & .dl_dt.ToString(Dates.Formats.ddMMyyyy) & vbCrLf
        lines &= "tin" & vbTab & vbTab & .tin & vbCrLf
        lines &= "tin_dt" & vbTab & vbTab & .tin_dt.ToString(Dates.Formats.ddMMyyyy) & vbCrLf
        lines &= "reg_no" & vbTab & vbTab & .reg_no & vbCrLf
        ' The last line has no trailing line break, so the text box ends on the reg_dt value.
        lines &= "reg_dt" & vbTab & vbTab & .reg_dt.ToString(Dates.Formats.ddMMyyyy)
      End With
      TxtBox1.Text = lines


      Dim lines1 = ""
      With SystemData.Company.Master.CompanyData
        lines1 &= "DatabaseType" & vbTab & .DatabaseType.ToString & vbCrLf
        lines1 &= "DbFileName" & vbTab & .DbFileName & vbCrLf
        lines1 &= "TableName" & vbTab & .TableName & vbCrLf
        If IsEmpty(.Pwd) = False Then
          If isUserDepend Then
            lines1 &= "Pwd" & vbTab & vbTab & "***************" & vbCrLf
          Else
            lines1 &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
          End If
        Else
          lines1 &= "Pwd" & vbTab & vbTab & .Pwd & vbCrLf
        End If
        If isUserDepend Then
          lines1 &= "ConnString" & vbTab & "***************" & vbCrLf
        Else
          lines1 &= "ConnString" & vbTab & .ConnString & vbCrLf
        End If
      End With
      TxtBox2.Text = lines1

      LabelSp176.Text = SystemData.Company.Master.DelCoTxtExtn
      SupportDelCoLOCK.Checked = SystemData.Company.Master.SupportDelCoLOCK

      EmptyCo.Checked = SystemData.Company.Master.EmptyCo
      ValidCo.Checked = SystemData.Company.Master.ValidCo

      ' Company databases are listed only for SQL Server. LstView1 is appended to without being
      ' cleared, so each call adds the names again.
      If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
        For Each cmpny In SystemData.Company.Server.ListOfCompanyDatabases(False)
          Dim Item1 As New ListViewItem
          Item1.Text = cmpny
          LstView1.Items.Add(Item1)
        Next
      End If

      LabelSp181.Text = SystemData.Company.Status.CompanyCount
      IsAnyCompanyPresent.Checked = SystemData.Company.Status.IsAnyCompanyPresent
      IsSingleCompanyPresent.Checked = SystemData.Company.Status.IsSingleCompanyPresent

    End Sub
    ''' <summary>
    ''' Fills the reports page with the printer state, the printer list and count, and the report
    ''' window options. The printer calls are made live each time this runs.
    ''' </summary>
    Private Sub page2_reports()
      LabelSp185.Text = Reports.Printer.LptPrinterName
      IsPrinterON.Checked = Reports.Printer.IsPrinterON()
      IsDosPrinterReady.Checked = Reports.Printer.IsDosPrinterReady(False)
      LstView2.DataSource = Reports.Printer.GetPrinterList()
      LabelSp189.Text = Reports.Libs.PrintersCount()

      LabelSp192.Text = Reports.Options.WinTitle
      LabelSp194.Text = Reports.Options.WinTitleDefa
      LabelSp196.Text = Reports.Options.PageBreakText

    End Sub
    ''' <summary>
    ''' Fills the backup and catalog status group from BakFileInfo. The date, update and
    ''' per-database checks run only for SQL Server; other types hide LstView5 and its caption
    ''' instead.
    ''' </summary>
    Private Sub MetaData_BakFileInfo()
      LabelSp287.Text = DataMaster.oSQL.DDL.MetaData.BakFileInfo.Path
      LabelSp285.Text = DataMaster.oSQL.DDL.MetaData.BakFileInfo.Name
      ' The value is derived from the label set just above, so this line must stay after that
      ' assignment.
      LabelSp281.Text = ToProper(LabelSp285.Text)
      IsExist.Checked = DataMaster.oSQL.DDL.MetaData.BakFileInfo.IsExist
      LabelSp289.Text = DataMaster.oSQL.DDL.MetaData.BakFileInfo.TableName
      ' Both date labels are blanked first, so non-SQL Server types show them empty.
      LabelSp291.Text = ""
      LabelSp283.Text = ""


      If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
        LabelSp291.Text = DataMaster.oSQL.DDL.MetaData.BakFileInfo.LastWriteDate
        LabelSp283.Text = DataMaster.oSQL.DDL.MetaData.BakFileInfo.CatalogLastUpdated

        isCatalogDbUpdated.Checked = DataMaster.oSQL.DDL.MetaData.BakFileInfo.isCatalogUpdated(False)

        isCatalogMultiUser.Checked = DataMaster.oSQL.DDL.MetaData.IsDbMultiUser(BusinessData.Master.DataCatalog)

        TcpIpFileExist.Checked = SystemData.Master.TcpIpFileExist
        ' When TcpIpFileExist is set, both date labels get the same tooltip, which names
        ' tcpip_TxtNm and tells the user to ignore the date.
        If TcpIpFileExist.Checked Then
          LabelSp290.TooltipOn = SystemData.Master.TcpIpFileExist
          LabelSp290.TooltipText = "Ignore this due to presence of " & SystemData.Master.tcpip_TxtNm
          LabelSp291.TooltipText = LabelSp290.TooltipText
        End If

        isCurrentDbUpdated.Checked = DataMaster.oSQL.DDL.MetaData.BakFileInfo.isCurrentDbUpdated("")
        ' With no company open, the caption is replaced by "Company closed", while the check box
        ' still carries the isCurrentDbUpdated result.
        If SystemData.Company.Master.EmptyCo Then
          isCurrentDbUpdated.Text = "Company closed"
        End If

        ' LstView5 first gets one row per company database; the loop below then adds an
        ' update-status column to each row.
        For Each cmpny In SystemData.Company.Server.ListOfCompanyDatabases(False)
          Dim Item1 As New ListViewItem
          Item1.Text = cmpny
          LstView5.Items.Add(Item1)
        Next

        For Each itm As ListViewItem In LstView5.Items
          Dim com As String = ""
          com = itm.Text.ToString
          ' A row with an empty name gets no status sub-item.
          If IsEmpty(com) = False Then
            Dim sitem3 As New ListViewItem.ListViewSubItem

            Dim ts As Boolean = DataMaster.oSQL.DDL.MetaData.BakFileInfo.isBusinessDbUpdated(com)

            ' The status is padded with three spaces, so True becomes "   True". It is coloured
            ' green for True and red for False.
            sitem3.Text = Space(3) & ts.ToString


            If ts = True Then
              sitem3.ForeColor = Color.Green
            Else
              sitem3.ForeColor = Color.Red
            End If

            itm.SubItems.Add(sitem3)

          End If
        Next

      Else
        LstView5.Visible = False
        LabelSp294.Visible = False
      End If

    End Sub
    ''' <summary>
    ''' Fills the business database page with the server and initiation flags, catalog and server
    ''' names, data file settings, period table fields, connection strings and the SQL Server
    ''' version.
    ''' </summary>
    Private Sub business_data()

      IsServer.Checked = BusinessData.Master.IsServer
      IsInitiated.Checked = BusinessData.Master.IsInitiated


      LabelSp129.Text = BusinessData.Master.DataBaseDesc
      LabelSp131.Text = BusinessData.Master.DataCatalog
      LabelSp133.Text = BusinessData.Master.DataServer

      ' The oSQL group box is visible only when the business data type is SQL Server.
      GrpBox_oSQL.Visible = (BusinessData.Master.Data.DataBaseType = eDataBaseTyp.SQLServer)

      LabelSp136.Text = BusinessData.Master.Data.DataBaseType.ToString
      LabelSp138.Text = BusinessData.Master.Data.DataFileName
      LabelSp140.Text = BusinessData.Master.Data.DataPath

      If isUserDepend Then
        LabelSp142.Text = PWD_STAR
      Else
        LabelSp142.Text = BusinessData.Master.Data.DataFilePwd
      End If


      LabelSp145.Text = BusinessData.Period.PeriodTable
      LabelSp147.Text = BusinessData.Period.PeriodDateField

      LabelSp155.Text = "BusinessDatabaseType : " & BusinessData.Master.Data.DataBaseType.ToString
      LabelSp157.Text = BusinessData.Master.Data.DataBaseType.ToString

      If isUserDepend Then
        LabelSp149.Text = PWD_STAR
        LabelSp151.Text = PWD_STAR
      Else
        ' Both connection labels are cleared before the Select, so types other than MDB and
        ' SQLServer leave them blank; MDB fills only the first label.
        LabelSp149.Text = ""
        LabelSp151.Text = ""
        Select Case BusinessData.Master.Data.DataBaseType
          Case eDataBaseTyp.MDB
            LabelSp149.Text = DataMaster.oMDB.DataConnectionString
          Case eDataBaseTyp.SQLServer
            LabelSp149.Text = DataMaster.oSQL.DataConnectionString
            LabelSp151.Text = DataMaster.oSQL.MasterConnString
        End Select
      End If

      ' The version is queried only for SQL Server; other types leave the label empty.
      LabelSp153.Text = ""
      Select Case BusinessData.Master.Data.DataBaseType
        Case eDataBaseTyp.SQLServer
          LabelSp153.Text = DataMaster.oSQL.DataVer()

      End Select

      ' IsBusinessDb is read from oSQL whatever the database type is.
      IsBusinessDb.Checked = DataMaster.oSQL.IsBusinessDb

    End Sub
    ''' <summary>
    ''' Fills the configuration page from the authentication values, the business data file and
    ''' period settings, the user table settings, the network values and the login and company-open
    ''' options.
    ''' </summary>
    Private Sub config_date()

      LabelSp56.Text = Authentication.Master.solar_app

      LabelSp59.Text = Authentication.Master.solar_key


      LabelSp61.Text = Authentication.Master.solar_app
      LabelSp63.Text = Authentication.Master.hislock_sid


      LabelSp66.Text = BusinessData.Master.DataBaseType.ToString
      LabelSp68.Text = BusinessData.Master.DataPath
      LabelSp70.Text = BusinessData.Master.DataFile
      ' The business data file password is masked by isUserDepend; the same value is shown again
      ' in LabelSp79 below, under the same test.
      If isUserDepend Then
        LabelSp72.Text = PWD_STAR
      Else
        LabelSp72.Text = BusinessData.Master.DataFilePwd
      End If

      LabelSp75.Text = BusinessData.Master.DataBaseType.ToString
      LabelSp77.Text = BusinessData.Master.DataFile

      If isUserDepend Then
        LabelSp79.Text = PWD_STAR
      Else
        LabelSp79.Text = BusinessData.Master.DataFilePwd
      End If

      LabelSp82.Text = BusinessData.Period.PeriodTable
      LabelSp84.Text = BusinessData.Period.PeriodDateField


      LabelSp87.Text = SystemData.Master.UserData.DbFileName
      LabelSp89.Text = SystemData.Master.UserData.TableName

      ' The user table password and structure are masked together, in the same way as the company
      ' table on the first page.
      If isUserDepend Then
        LabelSp91.Text = PWD_STAR
        LabelSp93.Text = PWD_STAR
      Else
        LabelSp91.Text = SystemData.Master.UserData.Pwd
        LabelSp93.Text = SystemData.Master.UserData.TableStruct
      End If

      LabelSp95.Text = SystemData.Master.TcpIpAddress
      LabelSp97.Text = SystemData.Master.DevLocTxt


      LabelSp99.Text = SystemData.Company.Period.SpanYear
      SupportLogin.Checked = SystemData.Options.SupportLogin
      SupportCompanyOpen.Checked = SystemData.Options.SupportCompanyOpen
      ' SupprotCloseDialog feeds the SupportFormClose check box.
      SupportFormClose.Checked = SystemData.Options.SupprotCloseDialog

    End Sub
    ''' <summary>
    ''' Previews six colour schemes side by side: Default, Custom, the theme returned by GetTheme,
    ''' BlackBeauty, BlueHeaven and KokoFun. Each preview uses the same mapping: FormBack to the
    ''' panel background, ButtonsBack to the first label's fill, FlatButtonBack and FlatButtonBorder
    ''' to the button, and FlatButtonsBack to the second label.
    ''' </summary>
    Private Sub skins()

      Panel1.Background.FillColor = SystemData.Skins.Default.FormBack
      Label11.FillColor = SystemData.Skins.Default.ButtonsBack
      With Button1
        .BackColor = SystemData.Skins.Default.FlatButtonBack
        .FlatAppearance.BorderColor = SystemData.Skins.Default.FlatButtonBorder
      End With

      With Label12
        .BackColor = SystemData.Skins.Default.FlatButtonsBack
      End With


      Panel2.Background.FillColor = SystemData.Skins.Themes.Custom.FormBack
      Label13.FillColor = SystemData.Skins.Themes.Custom.ButtonsBack
      With Button4
        .BackColor = SystemData.Skins.Themes.Custom.FlatButtonBack
        .FlatAppearance.BorderColor = SystemData.Skins.Themes.Custom.FlatButtonBorder
      End With

      With Label14
        .BackColor = SystemData.Skins.Themes.Custom.FlatButtonsBack
      End With

      ' The third preview is captioned with the system theme name and takes its colours from
      ' whatever theme GetTheme returns.
      LabelSp227.Text = "System (" & SystemData.Master.Theme.ToString & ") "
      Dim curTheme As ThemeBase = SystemData.Skins.Themes.GetTheme()
      Panel3.Background.FillColor = curTheme.FormBack
      Label15.FillColor = curTheme.ButtonsBack
      With Button6
        .BackColor = curTheme.FlatButtonBack
        .FlatAppearance.BorderColor = curTheme.FlatButtonBorder
      End With

      With Label16
        .BackColor = curTheme.FlatButtonsBack
      End With


      Panel4.Background.FillColor = SystemData.Skins.Themes.BlackBeauty.FormBack
      Label17.FillColor = SystemData.Skins.Themes.BlackBeauty.ButtonsBack
      With Button8
        .BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBack
        .FlatAppearance.BorderColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder
      End With

      With Label18
        .BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonsBack
      End With


      Panel5.Background.FillColor = SystemData.Skins.Themes.BlueHeaven.FormBack
      Label19.FillColor = SystemData.Skins.Themes.BlueHeaven.ButtonsBack
      With Button10
        .BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBack
        .FlatAppearance.BorderColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder
      End With

      With Label20
        .BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonsBack
      End With


      Panel6.Background.FillColor = SystemData.Skins.Themes.KokoFun.FormBack
      Label21.FillColor = SystemData.Skins.Themes.KokoFun.ButtonsBack
      With Button12
        .BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonBack
        .FlatAppearance.BorderColor = SystemData.Skins.Themes.KokoFun.FlatButtonBorder
      End With

      With Label22
        .BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonsBack
      End With
    End Sub
  End Class
End Namespace
