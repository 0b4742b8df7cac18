' Builds a catalogue of the application's types by name, creates a sample instance for a chosen
' name, and then either shows that instance in the fInspectionSheet dialog or exports its
' reflected members to Excel. makeList fills the shared oList with names, separator entries and
' header entries, and sets ObjectCount. Create_MyObject turns a name into a new instance, but only
' for names present in oList, so makeList has to run before any lookup can succeed. GetDataTable
' and SetLvDataTable feed a grouped list view with the same names without separators, and
' GetObjectSelected and GetObjectSelected_lv map a ListBox or list-view selection back to an
' instance through Create_MyObject. Documentations walks oList and calls Documentation for each
' name that yields an object; each call writes five member tables through MyExcel.
Imports System.ServiceProcess
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace HisabSys.Inspections
 ''' <summary>
 ''' Every member is Shared, so oList and ObjectCount_v are single copies that live as long as the
 ''' process and are shared by the dialog, the list view and the batch export. An instance of this
 ''' class is only created by the "Inspections.Master" case of Create_MyObject, so that the class
 ''' itself can be inspected.
 ''' </summary>
 Public Class Master

 #Region "API"

  ''' <summary>
  ''' Namespace prefix of full type names; removing it turns "HisabSys.Reports.DOS" into
  ''' "Reports.DOS" in titles and file names.
  ''' </summary>
  Private Const HISABSYS_DOT As String = "HisabSys."
  ''' <summary>
  ''' Suffix that is written literally into some catalogue entries, for example "Company.Master *";
  ''' the Case that creates such an entry lists the starred spelling itself.
  ''' </summary>
  Private Const STAR As String = " *"

  ''' <summary>
  ''' Backing store for ObjectCount. It stays 0 until makeList has run, and each makeList call
  ''' overwrites it rather than adding to it.
  ''' </summary>
  Private Shared ObjectCount_v As Integer = 0

  ''' <summary>
  ''' Turns a type's text form into a short dotted name. Braces are removed, the namespace prefix is
  ''' dropped and the nested-type "+" becomes a dot, so "{HisabSys.Reports+tPTO}" becomes
  ''' "Reports.tPTO". cText is dereferenced at once, so a Nothing argument throws.
  ''' </summary>
  Friend Shared Function StringRectifier(ByVal cText As String) As String
   Dim cResult As String = ""
   ' The order matters only for "+": it is replaced last and no other step removes or adds dots,
   ' so any sequence of the first three replacements gives the same result.
   cResult = cText.ToString _
    .Replace("{", "") _
    .Replace("}", "") _
    .Replace(HISABSYS_DOT, "") _
    .Replace("+", ".")
   Return cResult
  End Function

  ''' <summary>
  ''' Builds a file name of the form &lt;type&gt;-&lt;sheet&gt;: the namespace prefix is removed,
  ''' dots become underscores and both parts are trimmed. For a "HisabSys.Reports.DOS" object and
  ''' sheet " Props " the result is "Reports_DOS-Props". Only dots are replaced, so the "+" of a
  ''' nested type stays in the result. A Nothing object or sheet name throws.
  ''' </summary>
  Friend Shared Function GetExcelFileName(ByVal oMyObject As Object, _
   ByVal cSheetNm As String) As String
   Return oMyObject.GetType.ToString().Replace(HISABSYS_DOT, "").Trim.Replace(".", "_") _
    + "-" + cSheetNm.Trim
  End Function

  ''' <summary>
  ''' Opens the inspection dialog with no object selected; the call passes Nothing, so the overload
  ''' skips the inspection setup and only shows the form.
  ''' </summary>
  Public Shared Sub Dialog()
   Master.Dialog(Nothing, False)
  End Sub

  ''' <summary>
  ''' Shows fInspectionSheet modally for one object and disposes it once the user closes it. When
  ''' oMyObject is Nothing the form is shown empty. WidthResizable is applied to both grids whether
  ''' or not an object was given.
  ''' </summary>
  Public Shared Sub Dialog(ByVal oMyObject As Object, _
   Optional ByVal bIgnoreAssemblyName As Boolean = False, _
   Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = _
   DataGridViewAutoSizeColumnsMode.Fill)

   Dim f As New fInspectionSheet()

   ' SetIgnoreAssembly and SetObject are assigned before StartInspection, so the inspection runs
   ' with both already in place.
   If oMyObject IsNot Nothing Then
    f.SetIgnoreAssembly = bIgnoreAssemblyName
    f.SetObject = oMyObject
    f.StartInspection()
   End If

   ' The column sizing is set after StartInspection has filled the grids and before the form is
   ' shown.
   f.DataGridView1.AutoSizeColumnsMode = WidthResizable
   f.DataGridView2.AutoSizeColumnsMode = WidthResizable

   ' ShowDialog blocks until the form closes. The Dispose after it releases the form, because a
   ' form shown modally is not disposed when it is closed.
   f.ShowDialog()
   f.Dispose()
   f = Nothing

  End Sub

  ''' <summary>
  ''' Folder for exported documentation: the export path from SystemData.Master followed by a
  ''' "Documentations" subfolder, with each part passed through AddBs. The value is recomputed on
  ''' every read, so it follows later changes to ExportsPath.
  ''' </summary>
  Public Shared ReadOnly Property DocumentationPath() As String
   Get
    Return AddBs(SystemData.Master.ExportsPath) + AddBs("Documentations")
   End Get
  End Property
  ''' <summary>
  ''' Exports one object's reflected members to an Excel 2007 workbook. The sheet name is derived
  ''' from the runtime type, so "HisabSys.Reports+tPTO" gives the title "Reports.tPTO" and the sheet
  ''' "Documentation - Reports_tPTO". A Nothing object returns at once without touching the disk.
  ''' </summary>
  Public Shared Sub Documentation(ByVal oMyObject As Object)
   If oMyObject Is Nothing Then Return
   If oMyObject IsNot Nothing Then
    Dim cTitle As String = oMyObject.GetType.ToString().Replace(HISABSYS_DOT, "").Trim.Replace("+", ".")
    Dim cSheetNm As String = "Documentation - " + cTitle.Replace(".", "_")

    ' The folder is created on demand, so the first export works on a fresh installation;
    ' CreateDirectory also creates any missing parent folders.
    If Not Directory.Exists(DocumentationPath) Then
     Directory.CreateDirectory(DocumentationPath)
    End If

    Dim ListOfDt As New List(Of DataTable)

    ListOfDt.Add(Inspections.Properties.GetAsDataTable(oMyObject, False, True))      '-- show properties
    ListOfDt.Add(Inspections.Fields.GetAsDataTable(oMyObject, True))                '-- show Fields
    ListOfDt.Add(Inspections.Methods.GetAsDataTable(oMyObject, False, True))         '-- show Functions and subs
    ListOfDt.Add(Inspections.Events.GetAsDataTable(oMyObject, False, True))          '-- Show Events
    ListOfDt.Add(Inspections.Constructors.GetAsDataTable(oMyObject))                '-- Show Constructurs

    ' A new MyExcel is created for each object. The batch settings that Documentations places on
    ' MyExcel.AfterExportJob and ExcelCloseMode are read through the type name rather than this
    ' instance.
    Dim MyExcel As New MyExcel
    MyExcel.ToDocumentation(cTitle, cSheetNm, ListOfDt, False, eExport.Excel2007, False, False)
   End If
  End Sub
  ''' <summary>
  ''' Writes documentation for every catalogue entry in turn. It depends on makeList having filled
  ''' oList; with an empty list the loop does nothing. The progress text uses ObjectCount as the
  ''' total, and that total also comes from the last makeList run.
  ''' </summary>
  Public Shared Sub Documentations()
   ' The caller's after-export job is saved so that it can be put back once the batch ends; during
   ' the batch it is set to None so each export finishes without a follow-up action.
   Dim IJ As MyExcel.eFinishedJob = MyExcel.AfterExportJob
   MyExcel.AfterExportJob = MyExcel.eFinishedJob.None
   MyExcel.ExcelCloseMode = MyExcel.eExcelClose.Forced

   Dim nHit As Integer = 0
   ' oList also holds ".", ".." and header entries such as "Reports ---". Create_MyObject has no
   ' Case for those, so they return Nothing and are skipped without advancing nHit.
   For Each cObjectName As String In oList
    Dim oMyObject As Object
    oMyObject = Master.Create_MyObject(cObjectName)

    If oMyObject IsNot Nothing Then
     nHit = nHit + 1
     ' nHit counts only the objects actually created, so a run over the full list reports "(1/…)",
     ' "(2/…)" and so on against ObjectCount as the total.
     WAIT_MSG = "Process documentations (" + nHit.ToString + "/" + ObjectCount.ToString + ") .."
     ' Both settings are applied again before each object, so every Documentation call runs with
     ' them even if an earlier export changed them.
     MyExcel.AfterExportJob = MyExcel.eFinishedJob.None
     MyExcel.ExcelCloseMode = MyExcel.eExcelClose.Forced
     Documentation(oMyObject)
    End If
   Next
   ' The saved job is restored after the loop; ExcelCloseMode is left set to Forced.
   MyExcel.AfterExportJob = IJ
  End Sub

  ''' <summary>
  ''' Number of real object entries from the last makeList call: oList.Count minus the counted
  ''' separator and header entries. It is 0 if makeList has never run.
  ''' </summary>
  Public Shared ReadOnly Property ObjectCount() As Integer
   Get
    Return ObjectCount_v
   End Get
  End Property

  ''' <summary>
  ''' Filled only by makeList, which clears it first. Create_MyObject accepts only names held in
  ''' this list.
  ''' </summary>
  Private Shared oList As New ArrayList
  ''' <summary>
  ''' Rebuilds oList and, optionally, a ListBox and a count label. Each group is built as its own
  ''' ArrayList and the groups are then appended under header and separator entries. nLastCounted
  ''' adds up the number of those non-object entries so they can be left out of the count. Both
  ''' controls are optional; with neither given, only oList and ObjectCount change.
  ''' </summary>
  Friend Shared Sub makeList(Optional ByVal ListBox1 As ListBox = Nothing, _
   Optional ByVal lbl As Control = Nothing)
   ' The ListBox is cleared first so that repeated calls replace its items instead of appending a
   ' second copy.
   If ListBox1 IsNot Nothing Then ListBox1.Items.Clear()
   ' Running total that is subtracted from oList.Count. The increments along the way sum to 33;
   ' they must be kept in step whenever a separator or header entry is added or removed.
   Dim nLastCounted As Integer = 0

   '----- Reports '------------------------------------
   Dim oReports As New ArrayList
   ' Entries are display names, not type names. "." lines are visual separators and create
   ' nothing; Create_MyObject maps each remaining name to a concrete constructor.
   With oReports
    .Add("tDocuTbl")
    .Add("WinTable")
    .Add("PrintWinTable")
    .Add(".")
    .Add("tDosTbl")
    .Add("DosTable")
    .Add("PrintDosTable")
    .Add("tStringTools")
    .Add(".")
    .Add("PrintBase")
    .Add(".")
    .Add("Reports.DOS")
    .Add("Lprinter")
    .Add("DosPrint")
    .Add(".")
    .Add("tPapers")
    .Add("tPgSettings")
    .Add("tAutoPageNo")
    .Add("tPTO")
    .Add("Reports.Printer")
    .Add(".")
    .Add("Reports.Libs")
    .Add("Reports.Options")
   End With
   ' Adds 5 for the five "." separators in the Reports group.
   nLastCounted = nLastCounted + 5

   '----- SystemData '--------------------------------
   Dim oSystemData As New ArrayList
   With oSystemData
    .Add("SystemData.Master")
    .Add("SystemData.Options")
    .Add("SystemData.HisabStatusBar")
    .Add("SystemData.MainForm")
    .Add(".")
    .Add("SystemData.WallColors")
    .Add("tWallColor")
    .Add(".")
    .Add("SystemData.WallPaper")
    .Add("tWallPaper")
    .Add(".")
    .Add("SystemData.Crypto")
    .Add("SystemData.tSysData")
    .Add(".")

   End With
   ' Adds 4 for the four "." separators in the SystemData group.
   nLastCounted = nLastCounted + 4
   '----- SystemData.Company  '-----------------------
   Dim oCompany As New ArrayList
   With oCompany
    ' The starred spellings here are the exact strings Create_MyObject and GetDataTable use for
    ' these entries.
    .Add("Company.Master *")
    .Add("Company.Period")
    .Add("Company.Pwd")
    .Add("Company.Server")
    .Add("Company.Status")
    .Add("Company.Dialogs *")
    .Add("sCompany")
    .Add("sPeriods")
    .Add(".")

   End With
   ' Adds 1 for the single "." in the Company group.
   nLastCounted = nLastCounted + 1
   '----- SystemData.User '---------------------------
   Dim oUser As New ArrayList
   With oUser
    .Add("User.Master *")
    .Add("User.Pwd")
    .Add("User.Login")
    .Add("User.Role")
    .Add("sUser")
    .Add("sRole")
    .Add(".")
   End With
   ' Adds 1 for the single "." in the User group.
   nLastCounted = nLastCounted + 1
   '----- SystemData.Skins'---------------------------
   Dim oSkins As New ArrayList
   With oSkins
    .Add("Skins.[Default]")
    .Add("Skins.FlatButtons")
    .Add("Skins.Login")
    .Add("Skins.Themes")
    .Add("ThemeBase")
    .Add("ThemeFillBase *")

   End With

   '----- BusinessData '------------------------------
   Dim oBusinessData As New ArrayList
   With oBusinessData
    .Add("BusinessData.Master")
    .Add("BusinessData.Options")
    .Add("BusinessData.Period")
   End With

   '----- DataManager '-------------------------------
   Dim oDataManager As New ArrayList
   With oDataManager
    .Add("DataManager.MDB")
    .Add("DataManager.SQL")
    .Add("DataManager.MySQL")
    .Add("DBDefination")
   End With

   '----- DataMaster '-------------------------------
   Dim oDataMaster As New ArrayList
   With oDataMaster
    .Add("DataMaster.CommonAll")
    .Add("DataMaster.FieldListAll")
    .Add("DataMaster.ByDataView")
    .Add("DataMaster.ScriptsAll")
    .Add("DataMaster.DExtendedProps")
    .Add("DataMaster.BS")
   End With

   Dim oDataMaster_oMDB As New ArrayList
   With oDataMaster_oMDB
    .Add("DataMaster.oMDB")
    .Add("oMDB.CommaSeparatedList")
    .Add("DataMaster.oMDB.Scripts")
    .Add("DataMaster.oMDB.Run")
    .Add("DataMaster.oMDB.Images")
    .Add("DataMaster.oMDB.Paramertic")
    .Add("DataMaster.oMDB.DetectUpdate")
   End With

   Dim oDataMaster_oSQL As New ArrayList
   With oDataMaster_oSQL
    .Add("DataMaster.oSQL")
    .Add("oSQL.CommaSeparatedList")
    .Add("DataMaster.oSQL.Scripts")
    .Add("DataMaster.oSQL.Run")
    .Add("DataMaster.oSQL.Images")
    .Add("DataMaster.oSQL.Paramertic")
    .Add("DataMaster.oSQL.DetectUpdate")
    .Add("DataMaster.oSQL.Timestmp")
    .Add("DataMaster.oSQL.DDL")
    .Add("DataMaster.oSQL.DDL.MetaData")
    .Add("MetaData.ActionReport")
    .Add("MetaData.BakFileInfo")
    .Add("MetaData.Catalog")
    .Add("MetaData.Creates")
    .Add("MetaData.Definitions")
    .Add("MetaData.GetAsBs")
    .Add("MetaData.ModiStructure")
    .Add("MetaData.Scripts")
    .Add("MetaData.TwoDBs")

   End With

   Dim oDataMaster_oMySQL As New ArrayList
   With oDataMaster_oMySQL
    .Add("DataMaster.oMySQL")
    .Add("oMySQL.CommaSeparatedList")
    .Add("DataMaster.oMySQL.Scripts")
    .Add("DataMaster.oMySQL.Run")
    .Add("DataMaster.oMySQL.Images")
    .Add("DataMaster.oMySQL.DDL")
   End With

   Dim oDataMaster_GenID As New ArrayList
   With oDataMaster_GenID
    .Add("GenID.GetHelpRowID")
    .Add("GenID.GetInsertedID")
    .Add("GenID.GetMax")
   End With

   Dim oDataMaster_GUIDs As New ArrayList
   With oDataMaster_GUIDs
    .Add("DataMaster.GUIDs")
   End With

   '----- Authentication '----------------------------
   Dim oAuthentication As New ArrayList
   With oAuthentication
    .Add("Authentication.Master")
    .Add("Authentication.System")
    .Add("Authentication.Permit")
    .Add("Authentication.TrialReg")
    .Add("Authentication.Crypto")
    .Add("SecurityManager")
    .Add("oHis_Lock")
    .Add("SolarMimic")
   End With

   '----- AEM '---------------------------------------
   Dim oAEM As New ArrayList
   With oAEM
    .Add("AEM.oAddEditModeController *")
    .Add("AemPropertyManager")
    .Add("AemPropertyManagerNosaveKey")
    .Add("AEM.RecNavigator *")
    .Add("AEM.RecStrNavigator *")
    .Add("AEM.Libs")
    .Add("AemModeChangeArges")
    .Add("TableInfoManager")
    .Add("TableExtender")
    .Add("ChildTableInfoManager")
    .Add("ButtonAll *")
    .Add("DisplayCounter")
    .Add("sKeyValInt")
   End With

   '-----  Inspections '-----------------------------------
   Dim oInspections As New ArrayList
   With oInspections
    .Add("..")
    ' Header entry built by Replicate, which is expected to give 20 dashes. Like the ".." above
    ' it, this entry has no Case in Create_MyObject.
    .Add("Inspections " + Replicate("-", 20))
    .Add("Inspections.Master")
    .Add("Inspections.Properties")
    .Add("Inspections.Methods")
    .Add("Inspections.Events")
    .Add("Inspections.Constructors")
    .Add("Inspections.Fields")
   End With
   ' Adds 2 for the ".." and the header line of the Inspections group.
   nLastCounted = nLastCounted + 2

   '-----  Ms.Excel '--------------------------------------
   Dim oMsExcel As New ArrayList
   With oMsExcel
    .Add("..")
    .Add("MyExcel")
    .Add("MyExcel.Base")
    .Add("MyExcel.Exports")
    .Add("Reports.WTExcel")
   End With
   ' Adds 1 for the leading ".." of the Excel group.
   nLastCounted = nLastCounted + 1

   '-----  Ms.word '--------------------------------------
   Dim oMsWord As New ArrayList
   With oMsWord
    .Add("..")
    .Add("MyWord")
    .Add("MyWord.Exports")
    .Add("Reports.WTWord")
   End With
   ' Adds 1 for the leading ".." of the Word group.
   nLastCounted = nLastCounted + 1

   Dim oLIB As New ArrayList
   With oLIB
    .Add("..")
    .Add("oLIB")
    .Add("oLIB.CommonTypes")
    .Add("oLIB.ContainerC")
    .Add("oLIB.Controls")
    .Add("oLIB.CULTURE")
    .Add("oLIB.CULTURE.Current")
    .Add("oLIB.DataManage")
    .Add("oLIB.Dates")
    .Add("oLIB.Dates.Convert")
    .Add("oLIB.Dates.Delem")
    .Add("oLIB.Dates.Formats")
    .Add("oLIB.Delem")
    .Add("oLIB.Dialogs")
    .Add("oLIB.Dialogs.Pwd")
    .Add("oLIB.Files")
    .Add("oLIB.MISC")
    .Add("oLIB.Maintenance")
    .Add("oLIB.Print")
    .Add("oLIB.VFP")
    .Add("oLIB.Msg")
    .Add("oLIB.MyProcess")
    .Add("oLIB.Numbers")
    .Add("oLIB.Numbers.Formats")
    .Add("oLIB.Strings")
    .Add("oLIB.Systems")
    .Add("oLIB.Systems.Win")
    .Add("oLIB.Systems.Win.Versions")
    .Add("oLIB.Versions")
   End With
   ' Adds 1 for the leading ".." of the oLIB group.
   nLastCounted = nLastCounted + 1

   '-------------------------------------------------
   oList.Clear()
   ' Top-level header. Together with the ".." and header pairs below, these are the entries
   ' counted in the final +17.
   oList.Add("Reports " + Replicate("-", 20))
   oList.AddRange(oReports.ToArray)            'Reports

   oList.Add("..")
   oList.Add("SystemData " + Replicate("-", 15))
   oList.AddRange(oSystemData.ToArray)         'SystemData
   oList.AddRange(oCompany.ToArray)            'SystemData.Company
   oList.AddRange(oUser.ToArray)               'SystemData.User
   oList.AddRange(oSkins.ToArray)              'SystemData.Skins

   oList.Add("..")
   oList.Add("BusinessData " + Replicate("-", 15))
   oList.AddRange(oBusinessData.ToArray)       'BusinessData

   oList.Add("..")
   oList.Add("DataManager " + Replicate("-", 15))
   oList.AddRange(oDataManager.ToArray)        'DataManager

   oList.Add("..")
   oList.Add("DataMaster " + Replicate("-", 15))
   oList.AddRange(oDataMaster.ToArray)         'DataMaster
   oList.Add(".")
   oList.AddRange(oDataMaster_oMDB.ToArray)    'DataMaster.oMDB
   oList.Add(".")
   oList.AddRange(oDataMaster_oSQL.ToArray)    'DataMaster.oSQL
   oList.Add(".")
   oList.AddRange(oDataMaster_oMySQL.ToArray)  'DataMaster.oMySQL
   ' An ArrayList is itself an ICollection, so AddRange here adds its three items just as the
   ' ToArray calls do for the other groups.
   oList.AddRange(oDataMaster_GenID) 'DataMaster.GenID
   oList.Add(".")
   oList.AddRange(oDataMaster_GUIDs.ToArray)   'DataMaster.GUIDs

   oList.Add("..")
   oList.Add("Authentication " + Replicate("-", 15))
   oList.AddRange(oAuthentication.ToArray)     'Authentication

   oList.Add("..")
   oList.Add("AEM " + Replicate("-", 25))
   oList.AddRange(oAEM.ToArray)                'AEM
   oList.AddRange(oMsExcel.ToArray)            'Ms.Excel
   oList.AddRange(oMsWord.ToArray)             'Ms.Word
   oList.AddRange(oLIB.ToArray)                'oLIB
   oList.AddRange(oInspections.ToArray)        'Inspections
   ' Adds 17 for the remaining non-object entries appended directly to oList: seven header lines,
   ' six ".." lines and four "." lines.
   nLastCounted = nLastCounted + 17

   '-----
   If ListBox1 IsNot Nothing Then ListBox1.Items.AddRange(oList.ToArray)
   ' ListCount is the whole of oList, which holds the entries of this makeList run only, as
   ' nLastCounted is counted again from 0 on each call.
   Dim ListCount As Integer = oList.Count
   ' With the lists as written, oList holds 192 entries and 33 is subtracted, so the label reads
   ' "List of objects (159):".
   If lbl IsNot Nothing Then
    lbl.Text = "List of objects (" + (ListCount - nLastCounted).ToString + "):"
   End If
   ' Computed from oList.Count again rather than from ListCount; the value is the same, because
   ' nothing changes oList between the two lines.
   ObjectCount_v = oList.Count - nLastCounted
  End Sub

  ''' <summary>
  ''' Returns a new sample instance for a catalogue name, or Nothing. The name must be an exact
  ''' entry of oList, so lookups fail until makeList has run, and names that exist only as Case
  ''' labels cannot be reached. Separator and header entries, and any name without a Case, fall
  ''' through the Select and return Nothing.
  ''' </summary>
  Friend Shared Function Create_MyObject(ByVal cObjectName As String) As Object
   ' An empty name returns Nothing before the list is searched.
   If IsEmpty(cObjectName) Then Return Nothing
   Dim nIndex As Integer = -1
   ' Contains and IndexOf both compare with String.Equals, so the match is exact and
   ' case-sensitive; a name missing from oList leaves nIndex at -1.
   If oList.Contains(cObjectName) Then nIndex = oList.IndexOf(cObjectName)
   If nIndex <= -1 Then Return Nothing
   Dim oMyObject As Object = Nothing

   ' The switch runs on the stored list entry, which equals cObjectName, so each Case label has to
   ' match the list text, including any " *" suffix.
   Select Case CStr(oList(nIndex))
    '----- Reports '------------------------------------
    Case "tDocuTbl"
     ' For "tDocuTbl" a WinTable is built only to call GetNew, and the object returned by GetNew
     ' is what gets inspected; "tDosTbl" below follows the same pattern with DosTable.
     Dim oWinTbl As New Reports.WinTable(New Reports.tPgSettings, 0, Reports.WinTable.eWaitWindType.None)
     oMyObject = oWinTbl.GetNew
    Case "WinTable"
     oMyObject = New Reports.WinTable(New Reports.tPgSettings, 0, Reports.WinTable.eWaitWindType.None)
    Case "PrintWinTable"
     oMyObject = New Reports.PrintWinTable(New Reports.tPgSettings)

    Case "tDosTbl"
     ' Constructors that need arguments are given fixed literal values here, so the instance can
     ' be reflected over without any live report context.
     Dim oDosTbl As New Reports.DosTable("Inspecting", New Reports.tPgSettings, eDotPitch.CPI10, 0, 0)
     oMyObject = oDosTbl.GetNew
    Case "DosTable"
     oMyObject = New Reports.DosTable("Inspecting", New Reports.tPgSettings, eDotPitch.CPI10, 0, 0)
    Case "PrintDosTable"
     oMyObject = New Reports.PrintDosTable

    Case "tStringTools"
     oMyObject = New tStringTools(80)
    Case "PrintBase"
     oMyObject = New Reports.PrintBase
    Case "Reports.DOS"
     oMyObject = New Reports.DOS
    Case "Lprinter"
     oMyObject = New Reports.LPrinter
    Case "DosPrint"
     oMyObject = New Reports.DosPrint("Inspecting", New Reports.tPgSettings)

    Case "tPapers"
     oMyObject = New tPapers
    Case "tPgSettings"
     oMyObject = New Reports.tPgSettings
    Case "tAutoPageNo"
     oMyObject = New tAutoPageNo
    Case "tPTO"
     oMyObject = New Reports.tPTO
    Case "Reports.Printer"
     oMyObject = New Reports.Printer
    Case "Reports.Libs"
     oMyObject = New Reports.Libs
    Case "Reports.Options"
     oMyObject = New Reports.Options

    '----- SystemData '--------------------------------
    Case "SystemData.Master"
     oMyObject = New SystemData.Master
    Case "SystemData.Options"
     oMyObject = New SystemData.Options
    Case "SystemData.HisabStatusBar"
     oMyObject = New SystemData.HisabStatusBar
    Case "SystemData.MainForm"
     oMyObject = New SystemData.MainForm
    Case "SystemData.WallColors"
     oMyObject = New SystemData.WallColors
    Case "tWallColor"
     oMyObject = New tWallColor
    Case "SystemData.WallPaper"
     oMyObject = New SystemData.WallPaper
    Case "tWallPaper"
     ' As with the other parameterised types in this Select, the arguments are fixed literals
     ' supplied only so that the type can be constructed.
     oMyObject = New tWallPaper("001", "", 0)
    Case "SystemData.Crypto"
     oMyObject = New SystemData.Crypto("key")
    Case "SystemData.tSysData"
     oMyObject = New SystemData.tSysData("Db_name", "pwd", "tableNm", "")

    '----- SystemData.Company --------------------------------
    Case "Company.Master", "Company.Master *"
     oMyObject = New SystemData.Company.Master
    Case "Company.Period"
     oMyObject = New SystemData.Company.Period
    Case "Company.Pwd"
     oMyObject = New SystemData.Company.Pwd
    Case "Company.Server"
     oMyObject = New SystemData.Company.Server
    Case "Company.Status"
     oMyObject = New SystemData.Company.Status
    Case "Company.Dialogs", "Company.Dialogs *"
     oMyObject = New SystemData.Company.Dialogs
    Case "sCompany"
     oMyObject = New sCompany
    Case "sPeriods"
     oMyObject = New sPeriods


    '----- SystemData.User ------------------------------------
    Case "User.Master", "User.Master *"
     oMyObject = New SystemData.User.Master
    Case "User.Pwd"
     oMyObject = New SystemData.User.Pwd
    Case "User.Login"
     oMyObject = New SystemData.User.Login
    Case "User.Role"
     oMyObject = New SystemData.User.Role
    Case "sUser"
     oMyObject = New sUser
    Case "sRole"
     oMyObject = New sRole("admin")

    '----- SystemData.Skins   ---------------------------------
    Case "Skins.[Default]"
     oMyObject = New SystemData.Skins.[Default]
    Case "Skins.FlatButtons"
     oMyObject = New SystemData.Skins.FlatButtons
    Case "Skins.Login"
     oMyObject = New SystemData.Skins.Login
    Case "Skins.Themes"
     oMyObject = New SystemData.Skins.Themes
    Case "ThemeBase"
     oMyObject = New ThemeBase( _
               New FillColorNoMouseManager(Color.Yellow, Color.Yellow, Color.Yellow), _
               New FillColorNoMouseManager(Color.Yellow, Color.Yellow, Color.Yellow), _
               Color.Yellow, Color.Yellow, Color.Yellow, _
               "Inspection pourpose")
    Case "ThemeFillBase", "ThemeFillBase *"
     oMyObject = New ThemeFillBase

    '----- BusinessData '------------------------------
    Case "BusinessData.Master"
     oMyObject = New BusinessData.Master
    Case "BusinessData.Options"
     oMyObject = New BusinessData.Options
    Case "BusinessData.Period"
     oMyObject = New BusinessData.Period

    '----- DataManager '-------------------------------
    Case "DataManager.MDB"
     ' The three DataManager types are built from the current BusinessData.Master data path, file
     ' and password, so what they hold depends on the application's present settings.
     oMyObject = New DataManager.MDB(BusinessData.Master.DataPath, _
                                     BusinessData.Master.DataFile, _
                                     BusinessData.Master.DataFilePwd, False)
    Case "DataManager.SQL"
     oMyObject = New DataManager.SQL(BusinessData.Master.DataPath, _
                                     BusinessData.Master.DataFile, _
                                     BusinessData.Master.DataFilePwd, False)

    Case "DataManager.MySQL"
     oMyObject = New DataManager.MySQL(BusinessData.Master.DataPath, _
                                     BusinessData.Master.DataFile, _
                                     BusinessData.Master.DataFilePwd, False)

    Case "DBDefination"
     ' DBDefination also receives the configured database type in addition to the path, file and
     ' password.
     oMyObject = New DBDefination( _
     BusinessData.Master.DataBaseType, _
     BusinessData.Master.DataPath, _
     BusinessData.Master.DataFile, _
     BusinessData.Master.DataFilePwd)

    '----- DataMaster ---------------------------------
    Case "DataMaster.CommonAll"
     oMyObject = New DataMaster.CommonAll
    Case "DataMaster.FieldListAll"
     oMyObject = New DataMaster.FieldListAll
    Case "DataMaster.ByDataView"
     oMyObject = New DataMaster.ByDataView
    Case "DataMaster.ScriptsAll"
     oMyObject = New DataMaster.ScriptsAll
    Case "DataMaster.DExtendedProps"
     oMyObject = New DataMaster.DExtendedProps
    Case "DataMaster.BS"
     oMyObject = New DataMaster.BS

    '----- DataMaster.oMDB ----------------------------
    Case "DataMaster.oMDB"
     oMyObject = New DataMaster.oMDB
    Case "oMDB.CommaSeparatedList"
     oMyObject = New DataMaster.oMDB.CommaSeparatedList
    Case "DataMaster.oMDB.Scripts"
     oMyObject = New DataMaster.oMDB.Scripts
    Case "DataMaster.oMDB.Run"
     oMyObject = New DataMaster.oMDB.Run
    Case "DataMaster.oMDB.Images"
     oMyObject = New DataMaster.oMDB.Images
    Case "DataMaster.oMDB.Paramertic"
     oMyObject = New DataMaster.oMDB.Paramertic
    Case "DataMaster.oMDB.DetectUpdate"
     oMyObject = New DataMaster.oMDB.DetectUpdate

    '----- DataMaster.oSQL ----------------------------
    Case "DataMaster.oSQL"
     oMyObject = New DataMaster.oSQL
    Case "oSQL.CommaSeparatedList"
     oMyObject = New DataMaster.oSQL.CommaSeparatedList
    Case "DataMaster.oSQL.Scripts"
     oMyObject = New DataMaster.oSQL.Scripts
    Case "DataMaster.oSQL.Run"
     oMyObject = New DataMaster.oSQL.Run
    Case "DataMaster.oSQL.Images"
     oMyObject = New DataMaster.oSQL.Images
    Case "DataMaster.oSQL.Paramertic"
     oMyObject = New DataMaster.oSQL.Paramertic
    Case "DataMaster.oSQL.DetectUpdate"
     oMyObject = New DataMaster.oSQL.DetectUpdate
    Case "DataMaster.oSQL.Timestmp"
     oMyObject = New DataMaster.oSQL.Timestmp
    Case "DataMaster.oSQL.DDL"
     oMyObject = New DataMaster.oSQL.DDL
    Case "DataMaster.oSQL.DDL.MetaData"
     oMyObject = New DataMaster.oSQL.DDL.MetaData
    Case "MetaData.ActionReport"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.ActionReport
    Case "MetaData.BakFileInfo"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.BakFileInfo
    Case "MetaData.Catalog"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.Catalog
    Case "MetaData.Creates"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.Creates
    Case "MetaData.Definitions"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.Definitions
    Case "MetaData.GetAsBs"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.GetAsBs
    Case "MetaData.ModiStructure"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.ModiStructure
    Case "MetaData.Scripts"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.Scripts
    Case "MetaData.TwoDBs"
     oMyObject = New DataMaster.oSQL.DDL.MetaData.TwoDBs

    '----- DataMaster.oMySQL ----------------------------
    Case "DataMaster.oMySQL"
     oMyObject = New DataMaster.oMySQL
    Case "oMySQL.CommaSeparatedList"
     oMyObject = New DataMaster.oMySQL.CommaSeparatedList
    Case "DataMaster.oMySQL.Scripts"
     oMyObject = New DataMaster.oMySQL.Scripts
    Case "DataMaster.oMySQL.Run"
     oMyObject = New DataMaster.oMySQL.Run
    Case "DataMaster.oMySQL.Images"
     oMyObject = New DataMaster.oMySQL.Images
    Case "DataMaster.oMySQL.DDL"
     oMyObject = New DataMaster.oMySQL.DDL

    '----- DataMaster.GenID ----------------------------
    Case "DataMaster.GenID.GetHelpRowID", "GenID.GetHelpRowID"
     oMyObject = New DataMaster.GenID.GetHelpRowID
    Case "DataMaster.GenID.GetInsertedID", "GenID.GetInsertedID"
     oMyObject = New DataMaster.GenID.GetInsertedID
    Case "DataMaster.GenID.GetMax", "GenID.GetMax"
     oMyObject = New DataMaster.GenID.GetMax

    '----- DataMaster.GUIDs ----------------------------
    Case "DataMaster.GUIDs"
     oMyObject = New DataMaster.GUIDs

    '----- Authentication ----------------------------
    Case "Authentication.Master"
     oMyObject = New Authentication.Master
    Case "Authentication.System"
     oMyObject = New Authentication.System
    Case "Authentication.Permit"
     oMyObject = New Authentication.Permit
    Case "Authentication.TrialReg"
     oMyObject = New Authentication.TrialReg
    Case "Authentication.Crypto"
     oMyObject = New Authentication.Crypto

    Case "SecurityManager"
     oMyObject = New SecurityManager
    Case "oHis_Lock"
     oMyObject = New oHis_Lock("sf_name")
    Case "SolarMimic"
     oMyObject = New SolarMimic("sf_name", 1)

    '----- AEM ----------------------------
    Case "AEM.oAddEditModeController", "AEM.oAddEditModeController *"
     oMyObject = New AEM.oAddEditModeController
    Case "AemPropertyManager"
     oMyObject = New AemPropertyManager
    Case "AemPropertyManagerNosaveKey"
     oMyObject = New AemPropertyManagerNosaveKey
    Case "AEM.RecNavigator", "AEM.RecNavigator *"
     oMyObject = New AEM.RecNavigator
    Case "AEM.RecStrNavigator", "AEM.RecStrNavigator *"
     oMyObject = New AEM.RecStrNavigator
    Case "AEM.Libs"
     oMyObject = New AEM.Libs
    Case "AemModeChangeArges"
     oMyObject = New AemModeChangeArges(eAemStatus.NormalNutral, True, True)
    Case "TableInfoManager"
     oMyObject = New TableInfoManager
    Case "TableExtender"
     oMyObject = New TableExtender
    Case "ChildTableInfoManager"
     oMyObject = New ChildTableInfoManager
    Case "ButtonAll", "ButtonAll *"
     oMyObject = New ButtonAll
    Case "DisplayCounter"
     ' DisplayCounter is constructed with a Label variable that is Nothing, so the instance has no
     ' label attached.
     Dim lbl As System.Windows.Forms.Label = Nothing
     oMyObject = New DisplayCounter(lbl)
    Case "sKeyValInt"
     oMyObject = New sKeyValInt

    '----- MyExcel ------------------------------
    Case "MyExcel"
     oMyObject = New MyExcel
    ' "MyExcel.Base" creates the same MyExcel type as "MyExcel", so both entries inspect the same
    ' class.
    Case "MyExcel.Base"
     oMyObject = New MyExcel
    Case "MyExcel.Exports"
     oMyObject = New MyExcel.Exports
    Case "Reports.WTExcel"
     oMyObject = New Reports.WTExcel


    '----- MyWord ------
    Case "MyWord"
     oMyObject = New MyWord
    Case "MyWord.Exports"
     oMyObject = New MyWord.Exports
    Case "Reports.WTWord"
     oMyObject = New Reports.WTWord


    '----- oLIB ------
    Case "oLIB"
     oMyObject = New oLIB
    Case "oLIB.CommonTypes"
     oMyObject = New oLIB.CommonTypes
    Case "oLIB.ContainerC"
     oMyObject = New oLIB.ContainerC

    Case "oLIB.Controls"
     oMyObject = New oLIB.Controls

    Case "oLIB.CULTURE"
     oMyObject = New oLIB.CULTURE
    Case "oLIB.CULTURE.Current"
     oMyObject = New oLIB.CULTURE.Current

    Case "oLIB.DataManage"
     oMyObject = New oLIB.DataManage
    Case "oLIB.Dates"
     oMyObject = New oLIB.Dates
    Case "oLIB.Dates.Convert"
     oMyObject = New oLIB.Dates.Convert

    Case "oLIB.Dates.Delem"
     oMyObject = New oLIB.Dates.Delem

    Case "oLIB.Dates.Formats"
     oMyObject = New oLIB.Dates.Formats

    Case "oLIB.Delem"
     oMyObject = New oLIB.Delem

    Case "oLIB.Dialogs"
     oMyObject = New oLIB.Dialogs
    Case "oLIB.Dialogs.Pwd"
     oMyObject = New oLIB.Dialogs.Pwd

    Case "oLIB.Files"
     oMyObject = New oLIB.Files
    Case "oLIB.Maintenance"
     oMyObject = New oLIB.Maintenance

    Case "oLIB.Print"
     oMyObject = New oLIB.Print
    Case "oLIB.VFP"
     oMyObject = New oLIB.VFP

    Case "oLIB.Msg"
     oMyObject = New oLIB.Msg
    Case "oLIB.MyProcess"
     oMyObject = New oLIB.MyProcess

    Case "oLIB.Numbers"
     oMyObject = New oLIB.Numbers
    Case "oLIB.Numbers.Formats"
     oMyObject = New oLIB.Numbers.Formats

    Case "oLIB.Strings"
     oMyObject = New oLIB.Strings

    Case "oLIB.Systems"
     oMyObject = New oLIB.Systems
    Case "oLIB.Systems.Win"
     oMyObject = New oLIB.Systems.Win
    Case "oLIB.Systems.Win.Versions"
     oMyObject = New oLIB.Systems.Win.Versions

    Case "oLIB.Versions"
     oMyObject = New oLIB.Versions

    '----- Inspections ------
    Case "Inspections.Master"
     ' Creates an instance of this class itself, so the inspector can list its own Shared members.
     oMyObject = New Master
    Case "Inspections.Properties"
     oMyObject = New Properties
    Case "Inspections.Methods"
     oMyObject = New Methods
    Case "Inspections.Events"
     oMyObject = New Events
    Case "Inspections.Constructors"
     oMyObject = New Constructors
    Case "Inspections.Fields"
     oMyObject = New Fields
   End Select

   ' Stays Nothing when no Case matched, which is how callers recognise separators, headers and
   ' unknown names.
   Return oMyObject
  End Function

  ''' <summary>
  ''' Appends one row to a table built by GetDataTable. The values are written by position, so this
  ''' relies on the column order ObjectName, GroupName, ImageFile; ImageFile is always left empty.
  ''' </summary>
  Private Shared Sub AddToLvDataTable(ByVal dt As DataTable, ByVal cOjectName As String, _
  ByVal cGroupName As String)
   Dim fr As DataRow = dt.NewRow
   fr(0) = cOjectName
   fr(1) = cGroupName
   fr(2) = ""
   dt.Rows.Add(fr)
  End Sub
  ''' <summary>
  ''' Builds the list-view source: one row per catalogue name, tagged with its group, with no
  ''' separator or header rows. It does not read oList and can be called at any time, but selecting
  ''' a row later goes through Create_MyObject, which does need makeList to have filled oList. An
  ''' empty table name falls back to "InspectionList".
  ''' </summary>
  Friend Shared Function GetDataTable(Optional ByVal cTableName As String = "") As DataTable
   Dim dt As New DataTable
   If IsEmpty(cTableName) Then
    dt.TableName = "InspectionList"
   Else
    dt.TableName = cTableName
   End If
   ' The columns are added as untyped strings, and their order is the order AddToLvDataTable
   ' writes into.
   With dt.Columns
    .Add("ObjectName")
    .Add("GroupName")
    .Add("ImageFile")
   End With

   ' cGroupName is reassigned before each block, and every row added after it carries that group
   ' until the next assignment. The group order here differs from oList: GenID and GUIDs come
   ' before oMDB.
   Dim cGroupName As String = ""
   '----- Reports '------------------------------------
   cGroupName = "Reports"
   AddToLvDataTable(dt, "tDocuTbl", cGroupName)
   AddToLvDataTable(dt, "WinTable", cGroupName)
   AddToLvDataTable(dt, "PrintWinTable", cGroupName)

   AddToLvDataTable(dt, "tDosTbl", cGroupName)
   AddToLvDataTable(dt, "DosTable", cGroupName)
   AddToLvDataTable(dt, "PrintDosTable", cGroupName)

   AddToLvDataTable(dt, "tStringTools", cGroupName)
   AddToLvDataTable(dt, "PrintBase", cGroupName)
   AddToLvDataTable(dt, "Reports.DOS", cGroupName)
   AddToLvDataTable(dt, "Lprinter", cGroupName)
   AddToLvDataTable(dt, "DosPrint", cGroupName)

   AddToLvDataTable(dt, "tPapers", cGroupName)
   AddToLvDataTable(dt, "tPgSettings", cGroupName)
   AddToLvDataTable(dt, "tAutoPageNo", cGroupName)
   AddToLvDataTable(dt, "tPTO", cGroupName)
   AddToLvDataTable(dt, "Reports.Printer", cGroupName)
   AddToLvDataTable(dt, "Reports.Libs", cGroupName)
   AddToLvDataTable(dt, "Reports.Options", cGroupName)


   '----- SystemData '--------------------------------
   cGroupName = "SystemData"
   AddToLvDataTable(dt, "SystemData.Master", cGroupName)
   AddToLvDataTable(dt, "SystemData.Options", cGroupName)
   AddToLvDataTable(dt, "SystemData.HisabStatusBar", cGroupName)
   AddToLvDataTable(dt, "SystemData.MainForm", cGroupName)

   AddToLvDataTable(dt, "SystemData.WallColors", cGroupName)
   AddToLvDataTable(dt, "tWallColor", cGroupName)

   AddToLvDataTable(dt, "SystemData.WallPaper", cGroupName)
   AddToLvDataTable(dt, "tWallPaper", cGroupName)
   AddToLvDataTable(dt, "SystemData.Crypto", cGroupName)
   AddToLvDataTable(dt, "SystemData.tSysData", cGroupName)

   '----- SystemData.Company  '-----------------------
   cGroupName = "SystemData.Company"
   ' The object names must match the oList entries character for character, stars included,
   ' because a list-view selection is resolved through Create_MyObject.
   AddToLvDataTable(dt, "Company.Master *", cGroupName)
   AddToLvDataTable(dt, "Company.Period", cGroupName)
   AddToLvDataTable(dt, "Company.Pwd", cGroupName)
   AddToLvDataTable(dt, "Company.Server", cGroupName)
   AddToLvDataTable(dt, "Company.Status", cGroupName)
   AddToLvDataTable(dt, "Company.Dialogs *", cGroupName)
   AddToLvDataTable(dt, "sCompany", cGroupName)
   AddToLvDataTable(dt, "sPeriods", cGroupName)

   '----- SystemData.User '---------------------------
   cGroupName = "SystemData.User"
   AddToLvDataTable(dt, "User.Master *", cGroupName)
   AddToLvDataTable(dt, "User.Pwd", cGroupName)
   AddToLvDataTable(dt, "User.Login", cGroupName)
   AddToLvDataTable(dt, "User.Role", cGroupName)
   AddToLvDataTable(dt, "sUser", cGroupName)
   AddToLvDataTable(dt, "sRole", cGroupName)

   '----- SystemData.Skins'---------------------------
   cGroupName = "SystemData.Skins"
   AddToLvDataTable(dt, "Skins.[Default]", cGroupName)
   AddToLvDataTable(dt, "Skins.FlatButtons", cGroupName)
   AddToLvDataTable(dt, "Skins.Login", cGroupName)
   AddToLvDataTable(dt, "Skins.Themes", cGroupName)
   AddToLvDataTable(dt, "ThemeBase", cGroupName)
   AddToLvDataTable(dt, "ThemeFillBase *", cGroupName)

   '----- BusinessData '------------------------------
   cGroupName = "BusinessData"
   AddToLvDataTable(dt, "BusinessData.Master", cGroupName)
   AddToLvDataTable(dt, "BusinessData.Options", cGroupName)
   AddToLvDataTable(dt, "BusinessData.Period", cGroupName)

   '----- DataManager '-------------------------------
   cGroupName = "DataManager"
   AddToLvDataTable(dt, "DataManager.MDB", cGroupName)
   AddToLvDataTable(dt, "DataManager.SQL", cGroupName)
   AddToLvDataTable(dt, "DataManager.MySQL", cGroupName)
   AddToLvDataTable(dt, "DBDefination", cGroupName)

   '----- DataMaster '-------------------------------
   cGroupName = "DataMaster"
   AddToLvDataTable(dt, "DataMaster.CommonAll", cGroupName)
   AddToLvDataTable(dt, "DataMaster.FieldListAll", cGroupName)
   AddToLvDataTable(dt, "DataMaster.ByDataView", cGroupName)
   AddToLvDataTable(dt, "DataMaster.ScriptsAll", cGroupName)
   AddToLvDataTable(dt, "DataMaster.DExtendedProps", cGroupName)
   AddToLvDataTable(dt, "DataMaster.BS", cGroupName)

   '----- DataMaster.GenID '-------------------------------
   cGroupName = "DataMaster.GenID"
   AddToLvDataTable(dt, "GenID.GetHelpRowID", cGroupName)
   AddToLvDataTable(dt, "GenID.GetInsertedID", cGroupName)
   AddToLvDataTable(dt, "GenID.GetMax", cGroupName)

   '----- DataMaster.GUIDs '-------------------------------
   cGroupName = "DataMaster.GUIDs"
   AddToLvDataTable(dt, "DataMaster.GUIDs", cGroupName)


   '----- DataMaster.oMDB '-------------------------------
   cGroupName = "DataMaster.oMDB"
   AddToLvDataTable(dt, "DataMaster.oMDB", cGroupName)
   AddToLvDataTable(dt, "oMDB.CommaSeparatedList", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMDB.Scripts", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMDB.Run", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMDB.Images", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMDB.Paramertic", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMDB.DetectUpdate", cGroupName)

   '----- DataMaster.oSQL '-------------------------------
   cGroupName = "DataMaster.oSQL"
   AddToLvDataTable(dt, "DataMaster.oSQL", cGroupName)
   AddToLvDataTable(dt, "oSQL.CommaSeparatedList", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.Scripts", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.Run", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.Images", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.Paramertic", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.DetectUpdate", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.Timestmp", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.DDL", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oSQL.DDL.MetaData", cGroupName)
   AddToLvDataTable(dt, "MetaData.ActionReport", cGroupName)
   AddToLvDataTable(dt, "MetaData.BakFileInfo", cGroupName)
   AddToLvDataTable(dt, "MetaData.Catalog", cGroupName)
   AddToLvDataTable(dt, "MetaData.Creates", cGroupName)
   AddToLvDataTable(dt, "MetaData.Definitions", cGroupName)
   AddToLvDataTable(dt, "MetaData.GetAsBs", cGroupName)
   AddToLvDataTable(dt, "MetaData.ModiStructure", cGroupName)
   AddToLvDataTable(dt, "MetaData.Scripts", cGroupName)
   AddToLvDataTable(dt, "MetaData.TwoDBs", cGroupName)

   '----- DataMaster.oMySQL  '-------------------------
   cGroupName = "DataMaster.oMySQL"
   AddToLvDataTable(dt, "DataMaster.oMySQL", cGroupName)
   AddToLvDataTable(dt, "oMySQL.CommaSeparatedList", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMySQL.Scripts", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMySQL.Run", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMySQL.Images", cGroupName)
   AddToLvDataTable(dt, "DataMaster.oMySQL.DDL", cGroupName)

   '----- Authentication ------------------------------
   cGroupName = "Authentication"
   AddToLvDataTable(dt, "Authentication.Master", cGroupName)
   AddToLvDataTable(dt, "Authentication.System", cGroupName)
   AddToLvDataTable(dt, "Authentication.Permit", cGroupName)
   AddToLvDataTable(dt, "Authentication.TrialReg", cGroupName)
   AddToLvDataTable(dt, "Authentication.Crypto", cGroupName)

   AddToLvDataTable(dt, "SecurityManager", cGroupName)
   AddToLvDataTable(dt, "oHis_Lock", cGroupName)
   AddToLvDataTable(dt, "SolarMimic", cGroupName)

   '----- AEM '---------------------------------------
   cGroupName = "AEM"
   AddToLvDataTable(dt, "AEM.oAddEditModeController *", cGroupName)
   AddToLvDataTable(dt, "AemPropertyManager", cGroupName)
   AddToLvDataTable(dt, "AemPropertyManagerNosaveKey", cGroupName)
   AddToLvDataTable(dt, "AEM.RecNavigator *", cGroupName)
   AddToLvDataTable(dt, "AEM.RecStrNavigator *", cGroupName)
   AddToLvDataTable(dt, "AEM.Libs", cGroupName)
   AddToLvDataTable(dt, "AemModeChangeArges", cGroupName)
   AddToLvDataTable(dt, "TableInfoManager", cGroupName)
   AddToLvDataTable(dt, "TableExtender", cGroupName)
   AddToLvDataTable(dt, "ChildTableInfoManager", cGroupName)
   AddToLvDataTable(dt, "ButtonAll *", cGroupName)
   AddToLvDataTable(dt, "DisplayCounter", cGroupName)
   AddToLvDataTable(dt, "sKeyValInt", cGroupName)

   '----- MyExcel '----------------------------------
   cGroupName = "MyExcel"
   AddToLvDataTable(dt, "MyExcel", cGroupName)
   AddToLvDataTable(dt, "MyExcel.Exports", cGroupName)
   AddToLvDataTable(dt, "Reports.WTExcel", cGroupName)

   '----- MyWord '----------------------------------
   cGroupName = "MyWord"
   AddToLvDataTable(dt, "MyWord", cGroupName)
   AddToLvDataTable(dt, "MyWord.Exports", cGroupName)
   AddToLvDataTable(dt, "Reports.WTWord", cGroupName)

   '----- oLIB '----------------------------------
   cGroupName = "oLIB"
   AddToLvDataTable(dt, "oLIB", cGroupName)
   AddToLvDataTable(dt, "oLIB.CommonTypes", cGroupName)
   AddToLvDataTable(dt, "oLIB.ContainerC", cGroupName)
   AddToLvDataTable(dt, "oLIB.Controls", cGroupName)
   AddToLvDataTable(dt, "oLIB.CULTURE", cGroupName)
   AddToLvDataTable(dt, "oLIB.CULTURE.Current", cGroupName)
   AddToLvDataTable(dt, "oLIB.DataManage", cGroupName)
   AddToLvDataTable(dt, "oLIB.Dates", cGroupName)
   AddToLvDataTable(dt, "oLIB.Dates.Convert", cGroupName)
   AddToLvDataTable(dt, "oLIB.Dates.Delem", cGroupName)
   AddToLvDataTable(dt, "oLIB.Dates.Formats", cGroupName)
   AddToLvDataTable(dt, "oLIB.Delem", cGroupName)
   AddToLvDataTable(dt, "oLIB.Dialogs", cGroupName)
   AddToLvDataTable(dt, "oLIB.Dialogs.Pwd", cGroupName)
   AddToLvDataTable(dt, "oLIB.Files", cGroupName)
   AddToLvDataTable(dt, "oLIB.Msg", cGroupName)
   AddToLvDataTable(dt, "oLIB.MyProcess", cGroupName)
   AddToLvDataTable(dt, "oLIB.Numbers", cGroupName)
   AddToLvDataTable(dt, "oLIB.Numbers.Formats", cGroupName)
   AddToLvDataTable(dt, "oLIB.Strings", cGroupName)
   AddToLvDataTable(dt, "oLIB.Systems", cGroupName)
   AddToLvDataTable(dt, "oLIB.Systems.Win", cGroupName)
   AddToLvDataTable(dt, "oLIB.Systems.Win.Versions", cGroupName)
   AddToLvDataTable(dt, "oLIB.Versions", cGroupName)
   AddToLvDataTable(dt, "oLIB.VFP", cGroupName)

   '-----  Inspections '-----------------------------------
   cGroupName = "Inspections"
   AddToLvDataTable(dt, "Inspections.Master", cGroupName)
   AddToLvDataTable(dt, "Inspections.Properties", cGroupName)
   AddToLvDataTable(dt, "Inspections.Methods", cGroupName)
   AddToLvDataTable(dt, "Inspections.Events", cGroupName)
   AddToLvDataTable(dt, "Inspections.Constructors", cGroupName)
   AddToLvDataTable(dt, "Inspections.Fields", cGroupName)

   ' ZENVAREX.Memory.Clear is called after the table is fully built and just before it is
   ' returned.
   ZENVAREX.Memory.Clear()
   Return dt
  End Function

  ''' <summary>
  ''' Fills the list view with the grouped catalogue. GroupName decides the groups, ObjectName gives
  ''' the item text and ImageFile the image column. Sorting is optional and off by default.
  ''' </summary>
  Friend Shared Sub SetLvDataTable(ByVal lv As Controls.LstView, _
   Optional enableSorting As Boolean = False)
   Dim dt As DataTable = GetDataTable("LvList")
   With lv
    ' MakeGroupD5 receives the column names as strings, so they must match the names GetDataTable
    ' gives its columns.
    .MakeGroupD5(dt, "GroupName", "ObjectName", "ImageFile", "", enableSorting)

    Debug.WriteLine(String.Format("# 2980> Inspections.Master.SetLvDataTable - items count changed {0}, VisibleScrollbars = {1}", lv.Items.Count, lv.VisibleScrollbars))

    ' After filling, only the first group stays expanded. The guard skips this when the table
    ' produced no groups, because Groups(0) would otherwise fail.
    If .Groups.Count > 0 Then .CollapseAllExceptIt(.Groups(0))
   End With
   ZENVAREX.Memory.Clear()
  End Sub

  ''' <summary>
  ''' Maps the ListBox selection to a new instance. The ListBox items come from oList through
  ''' makeList, so the selected text can be looked up directly. Nothing is returned when no form is
  ''' given, nothing is selected, or the selection is a separator or header.
  ''' </summary>
  Friend Shared Function GetObjectSelected(Optional ByVal fForm As fInspectionSheet = Nothing) As Object
   If fForm Is Nothing Then Return Nothing
   If fForm.ListBox1.SelectedIndex <= -1 Then Return Nothing
   Dim oMyObject As Object = Nothing
   ' SelectedItem is converted to its text and passed on unchanged, so a starred entry is looked
   ' up with its suffix, exactly as stored.
   Dim cObjectName As String = fForm.ListBox1.SelectedItem.ToString()
   Return Create_MyObject(cObjectName)

  End Function
  ''' <summary>
  ''' Same as GetObjectSelected, but for the grouped list view. The first column of the first
  ''' selected item holds the ObjectName written by GetDataTable, and that text is passed to
  ''' Create_MyObject.
  ''' </summary>
  Friend Shared Function GetObjectSelected_lv(Optional ByVal fForm As fInspectionSheet = Nothing) As Object
   If fForm Is Nothing Then Return Nothing
   ' SelectedIndex belongs to the LstView control itself; a value of -1 or below means there is no
   ' selection, and Nothing is returned.
   If fForm.LstView3.SelectedIndex <= -1 Then Return Nothing
   Dim oMyObject As Object = Nothing
   Dim cObjectName As String = ""
   If fForm.LstView3.SelectedItems IsNot Nothing Then
    cObjectName = fForm.LstView3.SelectedItems(0).SubItems(0).Text.ToString
   End If
   ' An empty name, for example when the SelectedItems collection was Nothing, returns Nothing
   ' instead of calling Create_MyObject.
   If IsEmpty(cObjectName) Then Return Nothing
   Return Create_MyObject(cObjectName)

  End Function
 #End Region
 End Class
End Namespace
