' Fills a system-information form when it loads, covering product, framework, OS and IP details,
' then a name, version and file-date row for each of four files. Those files are the framework
' assembly, the running executable, a second-level library and a SAP library. Library rows show
' "NA" unless the file exists in the startup folder. Tabs are removed when z_user is false or when
' SystemData.Options lacks company or login support, and the remaining page routines run in a
' fixed order. brow_data then reads the permit table and shows decrypted values from its first
' row.
Namespace HisabSys
Partial Class frmSystemDataView
    Inherits HisabSys.oFormBase

    Private Sub frmSystemDataView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both tool buttons are shown only when oLIB.IsDelopingMode is true.
        btnProjCodeGenerator.Visible = oLIB.IsDelopingMode
        btnThememaker.Visible = oLIB.IsDelopingMode
        ' Label2 is built up across the next lines as one pipe-separated line of product,
        ' framework, .NET, Access and Windows details.
        PictureBox1.image = SystemData.Master.Logo : Label2.Text = "[" & SystemData.Master.ProductName & "] " & My.Application.Info.Title & ", v " & My.Application.Info.Version.ToString
        Label2.Text += " | " & oLIB.Versions.FrameworkDesc.ToString
        Label2.Text += " | .NET Framework v " & oLIB.Versions.NetDesc.ToString : Label2.Text += " | " & oLIB.Versions.AccessDesc.ToString
        Label2.Text += " | " & oLIB.Versions.WinDesc & " " & oLIB.Versions.OSVersion.ToString
        Label3.Text = My.Application.Info.Copyright
        LabelSp296.Text = "IP Address " & oLIB.IPAddress.ToString() : LabelSp271.Text = SystemData.Master.FrameworkName
        Label24.Text = oLIB.Versions.Framework.ToString : Label27.Text = oLIB.Files.FileDateTime(AddBs(Application.StartupPath) & SystemData.Master.FrameworkName).ToString
        Dim k As String = Application.ExecutablePath.ToString()
        LabelSp272.Text = oLIB.Files.JustFName(k).ToString : Label25.Text = oLIB.Versions.GetVersion(k).ToString : Label28.Text = oLIB.Files.FileDateTime(k).ToString
        ' These defaults stay when ApplicationLevel2 is empty or its file is missing from the
        ' startup folder.
        LabelSp273.Text = "SecondLevel.dll" : Label26.Text = "NA" : Label29.Text = ""
        Dim k_ApplicationLevel2 As String = SystemData.Master.ApplicationLevel2
        If Not IsEmpty(k_ApplicationLevel2) Then
            k_ApplicationLevel2 = AddBs(Application.StartupPath) & k_ApplicationLevel2
            If IO.File.Exists(k_ApplicationLevel2) Then
                LabelSp273.Text = oLIB.Files.JustFName(k_ApplicationLevel2).ToString : Label26.Text = oLIB.Versions.GetVersion(k_ApplicationLevel2).ToString : Label29.Text = oLIB.Files.FileDateTime(k_ApplicationLevel2).ToString
            End If
        End If
        ' The name is a fixed non-empty literal, so the IsEmpty test below always passes and only
        ' IO.File.Exists decides between real values and "NA".
        Dim k_FileSap As String = "HisabSAP.dll"
        LabelSp293.Text = k_FileSap : Label30.Text = "NA" : Label31.Text = ""
        If Not IsEmpty(k_FileSap) Then
            k_FileSap = AddBs(Application.StartupPath) & k_FileSap
            If IO.File.Exists(k_FileSap) Then
                LabelSp293.Text = oLIB.Files.JustFName(k_FileSap).ToString : Label30.Text = oLIB.Versions.GetVersion(k_FileSap).ToString : Label31.Text = oLIB.Files.FileDateTime(k_FileSap).ToString
            End If
        End If
        ' TabPage1 is kept only when z_user is true.
        If Not SystemData.Master.z_user Then
            TbControl2.TabPages.Remove(TabPage1)
        End If
        z_user.Checked = SystemData.Master.z_user : ZTemp.Checked = SystemData.Master.ZTemp
        IsCompleteFree.Checked = Authentication.Master.IsCompleteFree

        page1()
        ' When an option is off, its tab is removed and its filler routine is never called.
        If SystemData.Options.SupportCompanyOpen Then page2_company() Else TbControl2.TabPages.Remove(TabCompany)
        If SystemData.Options.SupportLogin Then page2_user() Else TbControl2.TabPages.Remove(TabUser)
        page2_reports()
        page2_others()

        business_data()
        config_date()
        skins()
        ' Cbo1 lists every eTheme value.
        Cbo1.DataSource = [Enum].GetValues(GetType(eTheme))
        softActivation()


        ' Runs after the page routines, so LabelSp267 gets whatever text LabelSp239 holds at this
        ' point.
        LabelSp267.Text = LabelSp239.Text
        brow_data()
        MetaData_BakFileInfo()


    End Sub
    ''' <summary>
    ''' Loads the permit table into DataGridView1 and shows the decrypted first two cells of its
    ''' first row in LabelSp277 and LabelSp278.
    ''' </summary>
    Private Sub brow_data()
        ' Panel7 is shown only when z_user is true and a permit connection string exists.
        Panel7.Visible = SystemData.Master.z_user And Not IsEmpty(Authentication.Permit.ConnString)
        Dim k_tblname As String = ""
        LabelSp274.Text = Authentication.Permit.TableName
        LabelSp277.Text = "" : LabelSp278.Text = ""
        k_tblname = LabelSp274.Text.ToString
        ' With IsCompleteFree, the table name is cleared, so no query runs and both labels stay
        ' blank.
        If Authentication.Master.IsCompleteFree Then k_tblname = ""

        If Not IsEmpty(k_tblname) Then
            If Authentication.Permit.IsValidTable Then
                ' Only MDB and SQL Server run a query; any other type leaves the grid's data
                ' source unchanged.
                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        DataGridView1.DataSource = DataMaster.oMDB.openQuery("SELECT * FROM " & k_tblname, Authentication.Permit.ConnString, Nothing)
                    Case eDataBaseTyp.SQLServer
                        DataGridView1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM " & k_tblname, Authentication.Permit.ConnString, Nothing, -100)
                End Select
                ' Only row 0 is read; cells 0 and 1 are trimmed and then decrypted with an empty
                ' second argument.
                If DataGridView1.RowCount > 0 Then
                    DataGridView1.ColDisplay.WidthList = "300,300"
                    Dim k_TUS_NAME As String = ""
                    Dim k_TUS_PASS As String = ""
                    k_TUS_NAME = DataGridView1.Rows(0).Cells(0).Value.ToString()
                    k_TUS_PASS = DataGridView1.Rows(0).Cells(1).Value.ToString()
                    LabelSp277.Text = Authentication.System.DoDecrypt(k_TUS_NAME.Trim(), "")
                    LabelSp278.Text = Authentication.System.DoDecrypt(k_TUS_PASS.Trim(), "")
                End If

            End If

        End If

    End Sub


End Class
End Namespace
