' Tracks which company is open and reads, edits, creates and deletes rows of the company table.
' Each operation branches on SystemData.Master.SystemDatabaseType for the company table and on
' BusinessData.Master.DataBaseType for each company's business data. Opening goes through
' SetCurCode: it keeps the previous code, stores the new one, reloads Info through SetInfo, then
' points business data at the company's folder or server database and raises OnCompanyCodeChanged;
' Co_Close runs the same path with an empty code. Creation first obtains a new code from GenID
' while holding MyLock. It then either copies the business data file into a folder named after
' that code (MDB) or reuses or restores a server database and copies the company row between the
' system and business stores. Deletion runs inside a Thermo progress window and removes the folder
' or database before the company row. ValidCo_v, CurCode_v, LastCode_v and Info_v are shared by
' every caller.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports HisabSys.oLIB.Strings
Imports HisabSys.oLIB.Dates
Imports HisabSys.ZENVAREX
Imports HisabSys.SystemData
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster

Namespace HisabSys.SystemData.Company
Public Class Master
    ''' <summary>
    ''' True after SetCurCode has loaded a company whose data is present. Cleared when SetInfo
    ''' blanks the code or when Co_Close runs; EmptyCo is simply its negation.
    ''' </summary>
    Private Shared ValidCo_v As Boolean
    ''' <summary>
    ''' Filled in place by SetInfoForMDB and SetInfoFromServerSQL, and emptied by Co_Close; the Info
    ''' property hands it back unchanged.
    ''' </summary>
    Private Shared Info_v As sCompany = CType(Nothing, sCompany)
    ''' <summary>
    ''' Holds the code that was current before the latest SetCurCode. Because Co_Close passes ""
    ''' through SetCurCode, after a close this holds the code of the company just closed, which the
    ''' status message then shows.
    ''' </summary>
    Private Shared LastCode_v As String = ""
    Private Shared CurCode_v As String = ""
    Private Const myTITLE As String = "COMPANY"
    ''' <summary>
    ''' Only stored and returned here through the Sort property; nothing in this class reads it for
    ''' ordering.
    ''' </summary>
    Private Shared Sort_v As eSortCompany = eSortCompany.Code
    Friend Shared SupportDelCoLOCK As Boolean = True
    Friend Shared DelCoTxtExtn As String = "DEL"
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Public Shared ReadOnly Property Info() As sCompany
        Get
            Return (Info_v)
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' MySQL has no loader, so Info keeps its previous contents for that system type. Default_dt is
    ''' reset to Now on every call, whether or not a row was read.
    ''' </summary>
    Private Shared Sub SetInfo()
        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB : SetInfoForMDB()
            Case eDataBaseTyp.SQLServer : SetInfoFromServerSQL()
            Case eDataBaseTyp.MySQL
        End Select
        SystemData.Master.Default_dt = Now
    End Sub
    ''' <summary>
    ''' Returns without touching Info_v when the company table has no connection string, when the
    ''' table is not valid, or when no code is current. Closing a company relies on the empty-code
    ''' exit.
    ''' </summary>
    Private Shared Sub SetInfoForMDB()
        If Master.CompanyData.ConnString.Length = 0 Then Return
        If SystemData.Master.IsValidCompanyTable = False Then Return
        If CurCode.Length = 0 Then Return
        ' The current code is appended through ToSave, so the WHERE clause matches exactly one
        ' co_code value as stored.
        Dim sSql As String = "SELECT *" &
                             " FROM " & Master.CompanyData.TableName &
                             " WHERE " & IdField & " =" & CurCode.ToSave
        Dim oRdr As OleDbDataReader = oMDB.Reader(sSql, Master.CompanyData.ConnString)
        ' When no row matches, Info_v keeps whatever the previous company left in it; only the
        ' code check in SetCurCode distinguishes this case.
        If oRdr.HasRows Then
            Dim fld As String = ""
            Dim rowNo As Integer = 0
            While oRdr.Read
                ' The code is written before the data-file check, so even the rejected branch
                ' below starts from the current code before blanking it.
                Info_v.SetCode(CurCode.ToString.Trim)
                ' A company row without its data file is treated as not openable.
                ' SetCurCode(z_code, "") is called from inside the read: that nested call finds an
                ' empty code, skips loading and raises OnCompanyCodeChanged. The outer SetCurCode
                ' then sees CurCode_v differ from the requested code and marks the company
                ' invalid.
                If Status.chkCoDataFilePresent(CurCode) Then
                    Info_v.SetName(oRdr("co_nm").ToString.Trim)
                    Info_v.SetOpeningDt(CDate(oRdr("open_dt")))
                    Info_v.SetClosingDt(CDate(oRdr("close_dt")))
                    Info_v.SetPwd(oRdr("pwd").ToString)
                    Info_v.SetAddress(oRdr("add1").ToString,
                                      oRdr("add2").ToString,
                                      oRdr("add3").ToString,
                                      oRdr("add4").ToString)
                    ' Optional licence dates arrive as DBNull. IIf maps them to Nothing, and
                    ' CDate(Nothing) yields the default Date value, so the setters never receive
                    ' DBNull.
                    Info_v.SetDlnoDt(oRdr("dl_no").ToString,
                                        CDate(IIf(IsDBNull(oRdr("dl_dt")), Nothing, oRdr("dl_dt"))))
                    Info_v.SetRegnoDt(oRdr("reg_no").ToString,
                                        CDate(IIf(IsDBNull(oRdr("reg_dt")), Nothing, oRdr("reg_dt"))))
                    Info_v.SetTinnoDt(oRdr("tin").ToString,
                                        CDate(IIf(IsDBNull(oRdr("tin_dt")), Nothing, oRdr("tin_dt"))))
                Else
                    ' Blanks every field in the same call order as the success branch, so no value
                    ' from an earlier company survives a missing data file.
                    SetCurCode(SystemData.Master.z_code, "")
                    Info_v.SetCode("")
                    Info_v.SetName("")
                    Info_v.SetOpeningDt(Nothing)
                    Info_v.SetClosingDt(Nothing)
                    Info_v.SetPwd("")
                    Info_v.SetAddress("", "", "", "")
                    Info_v.SetDlnoDt("", Nothing)
                    Info_v.SetRegnoDt("", Nothing)
                    Info_v.SetTinnoDt("", Nothing)
                End If
            End While
        End If
        oRdr.Close()
    End Sub
    ''' <summary>
    ''' Works the same way as SetInfoForMDB but reads through oSQL.MasterConnString. It checks only
    ''' that a code is current, not the company table's connection string or validity.
    ''' </summary>
    Private Shared Sub SetInfoFromServerSQL()
        If CurCode.Length = 0 Then Return
        Dim sSql As String = "SELECT *" &
                         " FROM " & Master.CompanyData.TableName &
                         " WHERE " & IdField & " = " & CurCode.ToSave
        ' The reader is expected to yield at most one row for the code; with several rows the last
        ' one read would win.
        Dim oRdr As SqlDataReader = oSQL.Reader(sSql, oSQL.MasterConnString)
        If oRdr.HasRows Then
            While oRdr.Read()
                Info_v.SetCode(CurCode.ToString.Trim)
                If Status.chkCoDataFilePresent(CurCode) Then
                    Info_v.SetName(oRdr("co_nm").ToString.Trim)
                    Info_v.SetOpeningDt(CDate(oRdr("open_dt")))
                    Info_v.SetClosingDt(CDate(oRdr("close_dt")))
                    Info_v.SetPwd(oRdr("pwd").ToString)
                    Info_v.SetAddress(oRdr("add1").ToString,
                                      oRdr("add2").ToString,
                                      oRdr("add3").ToString,
                                      oRdr("add4").ToString)
                    Info_v.SetDlnoDt(oRdr("dl_no").ToString,
                                        CDate(IIf(IsDBNull(oRdr("dl_dt")), Nothing, oRdr("dl_dt"))))
                    Info_v.SetRegnoDt(oRdr("reg_no").ToString,
                                        CDate(IIf(IsDBNull(oRdr("reg_dt")), Nothing, oRdr("reg_dt"))))
                    Info_v.SetTinnoDt(oRdr("tin").ToString,
                                        CDate(IIf(IsDBNull(oRdr("tin_dt")), Nothing, oRdr("tin_dt"))))
                Else
                    SetCurCode(SystemData.Master.z_code, "")
                    Info_v.SetCode("")
                    Info_v.SetName("")
                    Info_v.SetOpeningDt(Nothing)
                    Info_v.SetClosingDt(Nothing)
                    Info_v.SetPwd("")
                    Info_v.SetAddress("", "", "", "")
                    Info_v.SetDlnoDt("", Nothing)
                    Info_v.SetRegnoDt("", Nothing)
                    Info_v.SetTinnoDt("", Nothing)
                End If
            End While
        End If
        oRdr.Close()
    End Sub
    ''' <summary>
    ''' Passes through to SystemData.Master.CompanyData, so table name, connection string and
    ''' password always come from the system settings.
    ''' </summary>
    Public Shared ReadOnly Property CompanyData As tSysData
        Get
            Return (SystemData.Master.CompanyData)
        End Get
    End Property
    Public Shared ReadOnly Property LastCode() As String
        Get
            Return (LastCode_v)
        End Get
    End Property
    Public Shared ReadOnly Property CurCode() As String
        Get
            Return (CurCode_v)
        End Get
    End Property
    ''' <summary>
    ''' Acts only when security equals SystemData.Master.z_code; any other value returns silently
    ''' with no state changed. The order is fixed: remember the old code, store the new one, load
    ''' Info, verify, redirect business data, then raise OnCompanyCodeChanged so that listeners see
    ''' the new data path.
    ''' </summary>
    Friend Shared Sub SetCurCode(ByVal security As String, ByVal CoCode As String)
        If SystemData.Master.z_code = security Then
            ValidCo_v = True
            LastCode_v = CurCode
            CurCode_v = CoCode
            SetInfo()
            ' Example: SetCurCode(z_code, "007") with no data file for 007 makes SetInfo blank
            ' CurCode_v to "". Since "" differs from "007", ValidCo_v becomes False and business
            ' data is not redirected in this outer call.
            If CurCode_v <> CoCode Then ValidCo_v = False : Return
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                    ' MDB business data is addressed by a per-company data path derived from the
                    ' code.
                    BusinessData.Master.SetDataPath(SystemData.Master.z_code, CoCode)
                Case eDataBaseTyp.MySQL, eDataBaseTyp.SQLServer
                    Dim NewServerDatabaseName As String = ""
                    ' Server business data is addressed by a database name derived from the code;
                    ' InitServer keeps the current type, path and password and swaps only the
                    ' database.
                    NewServerDatabaseName = Server.GetNewServerDatabaseNameForNewCo(CoCode)
                    BusinessData.Master.InitServer(SystemData.Master.z_code,
                                                   BusinessData.Master.DataBaseType,
                                                   BusinessData.Master.DataPath,
                                                   NewServerDatabaseName,
                                                   BusinessData.Master.DataFilePwd
                                                   )
            End Select
            SystemEvents.OnCompanyCodeChanged()
        End If
    End Sub
    Public Shared ReadOnly Property CompanyOpenStatus() As eCoOpenSTATUS
        Get
            Return (Dialogs.CompanyOpenStatus)
        End Get
    End Property
    ''' <summary>
    ''' Counts NameField values in the company table through the back end matching the system type.
    ''' Any exception, and any type without a case, yields 0.
    ''' </summary>
    Public Shared ReadOnly Property CoCount() As Integer
        Get
            Dim retval As Integer = 0
            Try
                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB : retval = oMDB.Run.GetCount(CompanyData.TableName, NameField, CompanyData.ConnString, "")
                    Case eDataBaseTyp.SQLServer : retval = oSQL.Run.GetCount(CompanyData.TableName, NameField, oSQL.MasterConnString, "")
                    Case eDataBaseTyp.MySQL : retval = oMySQL.Run.GetCount(CompanyData.TableName, NameField, oMySQL.MasterConnString, "")
                End Select
            Catch ex As Exception

            Finally

            End Try
            Return retval
        End Get
    End Property

    Public Shared ReadOnly Property ValidCo() As Boolean
        Get
            Return (ValidCo_v)
        End Get
    End Property
    Public Shared ReadOnly Property EmptyCo() As Boolean
        Get
            Return (Not (ValidCo))
        End Get
    End Property
    ''' <summary>
    ''' Returns Co_Close's result.
    ''' </summary>
    Public Shared Function CompanyClose() As Boolean
        Return Co_Close()
    End Function
    ''' <summary>
    ''' The order matters. Listeners get OnBeforeCloseCompany while the company is still current.
    ''' SetCurCode with "" then moves the code into LastCode and redirects business data to the
    ''' empty code, and the fields are forced empty afterwards. OnCompanyCodeChanged is raised twice
    ''' in all: once inside SetCurCode and once at the end.
    ''' </summary>
    Public Shared Function Co_Close() As Boolean
        SystemEvents.OnBeforeCloseCompany()
        SetCurCode(SystemData.Master.z_code, "")
        ' SetCurCode with an empty code makes SetInfo return early, so the code, Info and validity
        ' flag are cleared here explicitly.
        CurCode_v = ""
        Info_v.Empty()
        ValidCo_v = False
        SystemData.Master.Default_dt = Now
        HisabStatusBar.AllREFRESH()
        WallPaper.SetDefault()
        WallColors.SetColors()
        ' When SupportCompanyOpen is set, server-based business data is pointed back at
        ' BusinessData.Master.DataCatalog rather than at a per-company database; MDB needs no
        ' reset.
        If Options.SupportCompanyOpen Then
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                Case eDataBaseTyp.MySQL, eDataBaseTyp.SQLServer
                    BusinessData.Master.InitServer(SystemData.Master.z_code,
                                                   BusinessData.Master.DataBaseType,
                                                   BusinessData.Master.DataPath,
                                                   BusinessData.Master.DataCatalog,
                                                   BusinessData.Master.DataFilePwd
                                                   )
                Case Else
            End Select
        End If
        Dialogs.SetCompanyOpenStatus(SystemData.Master.z_code, eCoOpenSTATUS.CloseWithSuccess)
        ' Example: closing company "007" shows "Company closed 007."; with no previous code it
        ' shows "Company closed.".
        HisabStatusBar.SetMsgText("Company closed" + IIf(LastCode.ToString.Length > 0, " ", "") + LastCode.ToString + ".")
        SystemEvents.OnCompanyCodeChanged()
        ' Returns EmptyCo, which is computed from ValidCo_v after it was cleared above.
        Return (EmptyCo)
    End Function
    <System.ComponentModel.DefaultValue(GetType(eSortCompany), "Code")>
    Public Shared Property Sort() As eSortCompany
        Get
            Return (Sort_v)
        End Get
        Set(ByVal Value As eSortCompany)
            Sort_v = Value
        End Set
    End Property

    ''' <summary>
    ''' An empty code returns False with no message. The company that is currently open is refused
    ''' with a message. Any other code is handed to Delete_trd inside a Thermo window, and the
    ''' result is taken from the window's return object.
    ''' </summary>
    Public Shared Function del(ByVal co_code As String, ByVal bNoMsg As Boolean) As Boolean
        Dim retval As Boolean = False
        Dim bad_pwd As Boolean = False
        Dim MsgStr As String = ""
        Dim S As String = ""

        If co_code.Length = 0 Then Return (retval)

        If co_code = CurCode And EmptyCo = False Then
            MsgStr = "Opened company cannot be deleted" & Space(15)
        Else
            Try
                Dim timeOut As Integer = -100
                ' The arguments are passed positionally; Delete_trd reads the code from index 0.
                Dim retobj As Object = Thermo.Show(AddressOf Delete_trd, "DELETE COMPANY [" & co_code & "]", New Object() {co_code, timeOut})
                If retobj IsNot Nothing Then retval = CBool(retobj)
            Catch ex As Exception
                HisabStatusBar.SetMsgText(ex.Message, False)
                ' The exception text is added to the dialog only when z_user is set; the status
                ' bar always receives it.
                MsgStr = ("Unable to delete Company" & Space(25) & vbCr) +
                            IIf(SystemData.Master.z_user, ex.Message, "")
            End Try
        End If

        ' A False result without an exception leaves MsgStr empty, so the caller sees False with
        ' no dialog.
        If (retval = False) And (MsgStr.Length > 0) Then
            MsgBox(MsgStr, vbCritical, SystemData.Master.ProductName & " : COMPANY DELETE")
        End If
        Return (retval)
    End Function

    ''' <summary>
    ''' Runs inside the Thermo window, and e.Result becomes the Boolean that del receives. Removal
    ''' is ordered storage first, company row second, so a row is deleted only after its data has
    ''' gone.
    ''' </summary>
    Private Shared Sub Delete_trd(sender As Object, e As ThermoEventArgs)
        e.Window.AutoCounterStart(eShowAutoCounter.Details)
        e.ThreadId()
        Dim flag As Boolean = False
        Dim xCode As String = ""
        Dim timeOut As Integer = -100

        If e.Arguments.Count > 0 Then
            xCode = CStr(e.Arguments(0))
            If e.Arguments.Count >= 1 Then timeOut = CInt(e.Arguments(1))
        End If

        If xCode.Length > 0 Then
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                    ' MDB company data lives in MyServer\FolderRootData\<code>\. The folder and
                    ' all of its contents are deleted when present.
                    Dim mdbPath As String = AddBs(SystemData.Master.MyServer) & AddBs(SystemData.Master.FolderRootData) & AddBs(xCode)
                    If My.Computer.FileSystem.DirectoryExists(mdbPath) Then _
                        My.Computer.FileSystem.DeleteDirectory(mdbPath,
                                                             FileIO.DeleteDirectoryOption.DeleteAllContents)

                    ' The company row is removed only when the folder is gone. flag is still set
                    ' True below even if the folder could not be removed.
                    If My.Computer.FileSystem.DirectoryExists(mdbPath) = False Then
                        ' The MDB branch removes the row through oMDB and CompanyData.ConnString
                        ' whatever the system database type is.
                        oMDB.Run.DeleteCommand(CompanyData.TableName, IdField & "=" & xCode.ToSave, CompanyData.ConnString)
                        HisabStatusBar.SetMsgText("Company delete successfully", False)
                    End If

                    flag = True
                Case eDataBaseTyp.SQLServer

                    e.Window.Message = "Removing the company database ..."

                    ' The company row is deleted only if the server database drop reports success;
                    ' otherwise flag stays False and del returns False.
                    If oSQL.DDL.DropDatabaseForCompany(xCode) Then

                        e.Window.Message = "Deleting the company information ..."

                        ' The row lives in the system company table, so the system type, not the
                        ' business type, picks the back end; MySQL has no case here.
                        Select Case SystemData.Master.SystemDatabaseType
                            Case eDataBaseTyp.MDB : oMDB.Run.DeleteCommand(CompanyData.TableName, IdField & "=" & xCode.ToSave, CompanyData.ConnString)
                            Case eDataBaseTyp.SQLServer : oSQL.Run.DeleteCommand(CompanyData.TableName, IdField & "=" & xCode.ToSave, oSQL.MasterConnString)
                        End Select

                        flag = True
                        ' OnAfterCompanyDeleted fires only on this server path, after both the
                        ' database and the row are gone.
                        If flag Then SystemEvents.OnAfterCompanyDeleted(xCode)

                        HisabStatusBar.SetMsgText("Company delete successfully", False)
                    End If


                ' The MySQL case removes nothing and reports success.
                Case eDataBaseTyp.MySQL
                    flag = True
            End Select
        End If

        e.Result = flag
    End Sub

    ''' <summary>
    ''' Reasons a save can be refused. The Friend field can be written from elsewhere in the
    ''' assembly; SaveTimeErr only reads it.
    ''' </summary>
    Public Enum eSaveTimeErr
        NoError
        CoNameBlank
        OpeningDateBlank
        ClosingDateBlank
    End Enum
    Friend Shared SaveTimeErr_v As eSaveTimeErr
    Public Shared ReadOnly Property SaveTimeErr() As eSaveTimeErr
        Get
            Return (SaveTimeErr_v)
        End Get
    End Property
    ''' <summary>
    ''' Fixed column names used to build every WHERE clause and SET list in this class.
    ''' </summary>
    Public Shared ReadOnly Property IdField() As String
        Get
            Return ("co_code")
        End Get
    End Property
    Public Shared ReadOnly Property NameField() As String
        Get
            Return ("co_nm")
        End Get
    End Property
    ''' <summary>
    ''' Builds the shared tail "&lt;table&gt; WHERE co_code=&lt;code&gt;" and then prefixes the
    ''' SELECT for the requested item. Unknown item types return "". If no company exists at all, a
    ''' message box is shown and "" is returned.
    ''' </summary>
    Public Shared Function GetInfo(ByVal cCODE As String, ByVal infoTyp As eCompanyInfoTYP) As Object
        Dim sSql As String = ""

        If Status.IsAnyCompanyPresent Then
            sSql = CompanyData.TableName & " WHERE " & IdField & "=" & cCODE.ToString.Trim.ToSave

            Select Case infoTyp
                Case eCompanyInfoTYP.CoName : sSql = "SELECT co_nm FROM " & sSql
                Case eCompanyInfoTYP.OpenDt : sSql = "SELECT open_dt FROM " & sSql
                Case eCompanyInfoTYP.CloseDt : sSql = "SELECT close_dt FROM " & sSql
                Case eCompanyInfoTYP.CoPeriod

                    Select Case SystemData.Master.SystemDatabaseType
                        ' Access FORMAT uses mm for month and & to join strings. Example: 1 Apr
                        ' 2023 to 31 Mar 2024 gives "01/04/23  to  31/03/24".
                        Case eDataBaseTyp.MDB : sSql = "SELECT format(open_dt,'dd/mm/yy') & '  to  ' & format(close_dt,'dd/mm/yy') AS cPeriod FROM " & sSql
                        ' The server FORMAT needs MM for month, because mm means minutes there,
                        ' and + to join strings; the result has the same shape as the MDB text.
                        Case Else : sSql = "SELECT format(open_dt,'dd/MM/yy') + '  to  ' + format(close_dt,'dd/MM/yy') AS cPeriod FROM " & sSql
                    End Select


                Case eCompanyInfoTYP.Pwd : sSql = "SELECT pwd FROM " & sSql
                Case eCompanyInfoTYP.CoCode : sSql = "SELECT " & IdField & " FROM " & sSql
                ' Produces the trimmed name followed by the period in brackets, for example "ABC
                ' [01/04/23  to  31/03/24]".
                Case eCompanyInfoTYP.NamePeriod
                    Dim xSql As String = ""
                    xSql = "SELECT RTRIM(co_nm) + ' ['+ "

                    Select Case SystemData.Master.SystemDatabaseType
                        Case eDataBaseTyp.MDB : xSql &= " format(open_dt,'dd/mm/yy') & '  to  ' & format(close_dt,'dd/mm/yy') +']' AS cPeriod FROM " & sSql
                        Case Else : xSql &= " format(open_dt,'dd/MM/yy') + '  to  ' + format(close_dt,'dd/MM/yy') +']' AS cPeriod FROM " & sSql
                    End Select

                    sSql = xSql
                Case Else : sSql = ""
            End Select

            ' The integer length converts to Boolean, so any non-empty query runs.
            If sSql.Length Then
                Dim ometa As Object = Nothing
                Select Case SystemData.Master.SystemDatabaseType
                    ' Every scalar is turned into a trimmed string here; MySQL leaves ometa as
                    ' Nothing.
                    Case eDataBaseTyp.MDB : ometa = oMDB.Run.Scalar(sSql, CompanyData.ConnString).ToString.Trim
                    Case eDataBaseTyp.SQLServer : ometa = oSQL.Run.Scalar(sSql, oSQL.MasterConnString).ToString.Trim
                    Case eDataBaseTyp.MySQL
                End Select

                Select Case infoTyp
                    ' The two date items are converted back to Date from that string; every other
                    ' item is returned as the trimmed string.
                    Case eCompanyInfoTYP.CloseDt, eCompanyInfoTYP.OpenDt : Return (CDate(ometa))
                    Case Else : Return (ometa)
                End Select
            Else
                Return ("")
            End If
        Else
            MsgBox("SORRY!" & vbCr & "No company yet exist." & Space(25),
                   vbInformation, SystemData.Master.ProductName)
            Return ("")
        End If
    End Function
    ''' <summary>
    ''' Updates a single column of one company row. cFld is inserted as written and cVal through
    ''' ToSave. Returns True only when at least one row changed; an empty code exits with the
    ''' default False.
    ''' </summary>
    Friend Shared Function EditSave(ByVal cCODE As String,
                                    ByVal cFld As String,
                                    ByVal cVal As String) As Boolean
        Dim retval As Boolean = False

        If cCODE = "" Then Exit Function

        Dim cSet As String = cFld & "=" & cVal.ToSave
        Dim CONDITION As String = " " & IdField & "=" & cCODE.ToSave
        Dim nRecs As Integer = -1
        Try
            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB : nRecs = oMDB.Run.UpdateCommand(CompanyData.TableName, cSet, CONDITION, CompanyData.ConnString)
                Case eDataBaseTyp.SQLServer : nRecs = oSQL.Run.UpdateCommand(CompanyData.TableName, cSet, CONDITION, oSQL.MasterConnString)
                ' MySQL leaves nRecs at -1, so the result is False.
                Case eDataBaseTyp.MySQL
            End Select
            retval = (nRecs > 0)
        Catch ex As Exception
            ' A failed update is reported in a dialog and the result stays False. The exception
            ' text is included only when z_user is set.
            MsgBox(("Update failed" & Space(25) & vbCr) + _
                   IIf(SystemData.Master.z_user, ex.Message, ""), MsgBoxStyle.Critical,
                   SystemData.Master.ProductName)
        Finally
        End Try
        Return (retval)
    End Function
    ''' <summary>
    ''' A code counts as valid only when exactly one company row has it and its business storage
    ''' exists. Example: a count of 2 fails just as a count of 0 does. MySQL is always False.
    ''' </summary>
    Public Shared Function IsValidCoCode(ByVal CoCode As String) As Boolean
        Dim Flag As Boolean = False
        Dim sSql As String = ""
        Dim uniq As String = IdField
        If IsEmpty(uniq) Then uniq = "co_code"
        sSql = "SELECT COUNT(" & uniq & ") FROM " & vbCrLf
        sSql &= CompanyData.TableName & vbCrLf
        sSql &= " WHERE " & uniq & "=" & CoCode.ToSave

        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                ' The MDB count runs on SystemData.Master.UserData.ConnString, and the data-file
                ' check is made only after the count succeeds.
                Flag = (oMDB.Run.Scalar(sSql, SystemData.Master.UserData.ConnString) = 1)
                If Flag Then Flag = Status.chkCoDataFilePresent(CoCode)
            Case eDataBaseTyp.SQLServer
                Flag = (oSQL.Run.Scalar(sSql, oSQL.MasterConnString) = 1)

                If Flag Then
                    ' For the server, the code must map to a non-empty database name, and that
                    ' database must exist.
                    Dim BusinessServerDatabase As String = Server.GetDatabaseNameByCode((CoCode))
                    Flag = BusinessServerDatabase.ToString.Length > 0
                    If Flag Then Flag = oSQL.IsDatabaseExist5(BusinessServerDatabase)
                End If
            Case eDataBaseTyp.MySQL
        End Select
        Return (Flag)
    End Function

    ''' <summary>
    ''' Only SQL Server or MDB business data is supported, and both a name and an open date are
    ''' required; otherwise "" is returned without opening a window. The closing date comes from
    ''' Period.GenClosingDt, and the worker's result is returned as the new code, or "" on failure.
    ''' </summary>
    Public Shared Function CreateNewCompanyThermo(ByVal coName As String, ByVal openDt As Date) _
        As String
        Dim retval As String = ""
        Dim flag As Boolean = False

        If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Or BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
            If IsEmpty(coName) = False And IsNullDate(openDt) = False Then
                Dim closeDt As Date = Period.GenClosingDt(openDt).Date
                Dim periodStr As String = Period.mkPERIOD(openDt, closeDt)
                Dim vals As Object = Nothing
                If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                    vals = Thermo.Show(AddressOf CreateNewMDB_thermo, "COMPANY CREATION [" & coName & "] [" & periodStr & "]", New Object() {coName, openDt, closeDt})
                ElseIf BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
                    vals = Thermo.Show(AddressOf CreateNew_thermo, "COMPANY CREATION [" & coName & "] [" & periodStr & "]", New Object() {coName, openDt, closeDt})
                End If
                If vals IsNot Nothing Then retval = CStr(vals)
            End If
        End If

        Return retval
    End Function
    ''' <summary>
    ''' Server-side creation. It obtains a code under MyLock, then either adopts an existing
    ''' database named for that code or creates one from a backup. Finally it makes sure the company
    ''' row exists both in the system company table and in the business database.
    ''' </summary>
    Private Shared Sub CreateNew_thermo(sender As Object, e As ThermoEventArgs)
        e.Window.AutoCounterStart(eShowAutoCounter.Details)
        Dim flag As Boolean = False
        Dim coName As String = ""
        Dim dtO, dtC As Date
        ' Arguments are the name, open date and close date at indexes 0 to 2, as packed by
        ' CreateNewCompanyThermo.
        If e.Arguments.Count > 0 Then
            coName = CStr(e.Arguments(0))
            dtO = CDate(e.Arguments(1))
            dtC = CDate(e.Arguments(2))
        End If

        e.Sleep(1)
        e.Window.AutoCounterStart(eShowAutoCounter.Details)

        e.Window.Message = "Generating new company code ... "
        Dim cNewID As String = ""

        Dim uniq As String = ""
        Dim areaVAL As String = ""
        uniq = NameField
        areaVAL = coName
        Dim connMaster As String = CompanyData.ConnString
        ' The lock is held only while the code is generated. If it is not obtained, cNewID stays
        ' empty and the result is "".
        Dim mylockId As Integer = MyLock.SetLock()
        If MyLock.IsLocked(mylockId) Then
            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB
                    If IsEmpty(areaVAL) = False Then
                        areaVAL = areaVAL.ToSave
                        If IsNullDate(dtO) = False And IsNullDate(dtC) = False Then
                            ' Example: for name ABC with both dates set, uniq becomes "co_nm,
                            ' open_dt, close_dt " and areaVAL holds the three saved values in the
                            ' same order, so the columns and values line up. Without dates only
                            ' the name pair is passed.
                            uniq &= ", open_dt, close_dt " : areaVAL &= ", " & dtO.ToSave(eDataBaseTyp.MDB) : areaVAL &= ", " & dtC.ToSave(eDataBaseTyp.MDB)
                        End If
                    End If
                    Dim uniqTable_Pwd As String = CompanyData.Pwd
                    Dim uniqTable_ConnString As String = oMDB.mkAdvConnString(SystemData.Master.SysPath & CompanyData.DbFileName, uniqTable_Pwd, True)
                    If (IsEmpty(uniq) = False) AndAlso (IsEmpty(areaVAL) = False) Then
                        cNewID = GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, CompanyData.TableName, IdField, 3, connMaster, uniq, areaVAL, True)
                    Else
                        cNewID = GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, CompanyData.TableName, IdField, 3, connMaster, True)
                    End If
                Case eDataBaseTyp.SQLServer
                    If IsEmpty(areaVAL) = False Then
                        areaVAL = areaVAL.ToSave
                        If IsNullDate(dtO) = False And IsNullDate(dtC) = False Then
                            ' The server branch formats dates with ToSaveSql instead of the MDB
                            ' form, but otherwise matches the MDB branch.
                            uniq &= ", open_dt, close_dt " : areaVAL &= ", " & dtO.ToSaveSql : areaVAL &= ", " & dtC.ToSaveSql
                        End If
                    End If
                    If (IsEmpty(uniq) = False) AndAlso (IsEmpty(areaVAL) = False) Then
                        cNewID = GenID.GetInsertedID.Chars(eDataBaseTyp.SQLServer, CompanyData.TableName, IdField, 3, oSQL.MasterConnString, uniq, areaVAL, True)
                    Else
                        cNewID = GenID.GetInsertedID.Chars(eDataBaseTyp.SQLServer, CompanyData.TableName, IdField, 3, oSQL.MasterConnString, True)
                    End If
                Case eDataBaseTyp.MySQL
            End Select
            MyLock.SetUnLock(mylockId)
        End If

        If IsEmpty(cNewID) = False Then
            e.Window.MessageAppend = "(" & cNewID.ToString() & ")"
            e.Window.Message = "Updating server ..."

            Dim NewServerDatabaseName As String = ""
            NewServerDatabaseName = Server.GetNewServerDatabaseNameForNewCo(cNewID)
            ' A database already named for this code is reused. Its first company row is copied
            ' back into the system company table with co_code replaced by the new code, and no
            ' backup is restored.
            If oSQL.IsDatabaseExist5(NewServerDatabaseName) Then
                e.Window.Message = "Restoring company info. from existing database ..."

                Dim coTable As String = ""
                coTable = CompanyData.TableName
                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        Dim xConnDb As String = oSQL.ConnStringOfAnyBusiness(NewServerDatabaseName)
                        If oSQL.IsTableExist5(coTable, xConnDb) Then
                            Dim bsCO As New BindingSource
                            ' TOP 1 with no WHERE takes the first row of the business database's
                            ' own company table.
                            bsCO.DataSource = oSQL.openQuery("SELECT TOP 1 * FROM " & coTable, xConnDb, Nothing, -100)
                            bsCO.MoveFirst()
                            bsCO.Current("co_code") = cNewID
                            Dim SqlStr As String = ""
                            SqlStr = oSQL.Scripts.UpdateCommand(bsCO, "co_code")
                            oMDB.Run.UpdateCommand(SqlStr, connMaster)
                        End If
                    Case eDataBaseTyp.SQLServer
                        Dim xConnDb As String = oSQL.ConnStringOfAnyBusiness(NewServerDatabaseName)
                        If oSQL.IsTableExist5(coTable, xConnDb) Then
                            Dim bsCO As New BindingSource
                            bsCO.DataSource = oSQL.openQuery("SELECT TOP 1 * FROM " & coTable, xConnDb, Nothing, -100)
                            bsCO.MoveFirst()
                            bsCO.Current("co_code") = cNewID
                            Dim SqlStr As String = ""
                            SqlStr = oSQL.Scripts.UpdateCommand(bsCO, "co_code")
                            oSQL.Run.UpdateCommand(SqlStr, oSQL.MasterConnString)
                        End If
                    Case eDataBaseTyp.MySQL
                End Select

                e.Window.Message = "Updating company information ..."
                e.Window.Message = "Successfully completed."
                flag = True
            Else
                e.Window.Message = "Creating new business database ..."

                Dim bakExist As Boolean = False
                ' The new database is restored from a backup for this code and then brought to the
                ' current structure before the company row is written into it.
                If oSQL.DDL.CreateDatabaseFromBak(cNewID) Then

                    e.Window.Message = "Updating company information ..."
                    e.Window.Message = "Upgrading company database structure..."
                    Dim newDb As String = "" : newDb = Server.GetNewServerDatabaseNameForNewCo(cNewID)
                    If IsEmpty(newDb) = False Then oSQL.DDL.MetaData.BakFileInfo.GetBusinessDbUpdate(newDb, True)
                    e.Window.Message = "Updating company information on business datatabase ..."

                    Try
                        Dim CONDITION As String = " co_code=" & cNewID.ToSave
                        Select Case SystemData.Master.SystemDatabaseType
                            Case eDataBaseTyp.MDB
                                Dim mdbPath As String = AddBs(SystemData.Master.MyServer) & _
                                                        AddBs(SystemData.Master.FolderRootData) & _
                                                        cNewID & "\" & BusinessData.Master.DataFile
                                Dim dbConnMdb As String = oMDB.mkConnString(mdbPath, BusinessData.Master.DataFilePwd)

                                Dim coTable As String = "" : coTable = SystemData.Master.CompanyData.TableName
                                ' For an MDB system table, the new company row is read from the
                                ' system table and its update script is run on the new business
                                ' database.
                                If oMDB.IsTableExist(coTable, SystemData.Master.CompanyData.ConnString) Then
                                    Dim bsCO As New BindingSource
                                    bsCO.DataSource = oMDB.openQuery("SELECT TOP 1 * FROM " & coTable & " WHERE " & IdField & "=" & cNewID.ToSave, SystemData.Master.CompanyData.ConnString, Nothing)
                                    bsCO.MoveFirst()
                                    Dim SqlStr As String = ""
                                    SqlStr = oSQL.Scripts.UpdateCommand(bsCO)
                                    oSQL.Run.UpdateCommand(SqlStr, oSQL.ConnStringOfAnyBusiness(NewServerDatabaseName))
                                End If

                            Case eDataBaseTyp.SQLServer
                                Dim xConnDb As String = oSQL.ConnStringOfAnyBusiness(NewServerDatabaseName)
                                ' For a server system table, any company table already in the new
                                ' database is dropped and recreated from master, filtered to this
                                ' code by CONDITION.
                                If oSQL.IsTableExist5(SystemData.Master.CompanyData.TableName, xConnDb) Then _
                                    oSQL.DDL.RemoveTable(SystemData.Master.CompanyData.TableName, NewServerDatabaseName, True)

                                oSQL.DDL.CreateCopyDbToDb(SystemData.Master.CompanyData.TableName,
                                                          "master",
                                                          NewServerDatabaseName, "", "",
                                                          CONDITION, False, True
                                                          )
                            Case eDataBaseTyp.MySQL
                        End Select
                    Catch ex As Exception

                    End Try
                    e.Window.Message = "Successfully completed."
                    flag = True
                Else
                    flag = False
                    Select Case BusinessData.Master.DataBaseType
                        Case eDataBaseTyp.MDB
                        Case eDataBaseTyp.SQLServer
                            If IsEmpty(cNewID) = False Then
                            End If

                        Case eDataBaseTyp.MySQL
                        Case Else
                    End Select
                    ' Restore failure leaves flag False, so the window result is "".
                    HisabStatusBar.SetMsgText("Fail! Unable to create the setver database.", False)
                    e.Window.Message = "Fail! Unable to create the setver database."
                End If
            End If

        End If
        If flag Then
            e.Result = cNewID
        Else
            e.Result = ""
        End If
    End Sub
    ''' <summary>
    ''' MDB-file creation. It obtains a code under MyLock, creates a folder for it, copies the
    ''' template data file in, and writes the company row into the new file. Only an MDB system
    ''' database yields a code here; other system types produce "".
    ''' </summary>
    Private Shared Sub CreateNewMDB_thermo(sender As Object, e As ThermoEventArgs)
        e.Window.AutoCounterStart(eShowAutoCounter.Details)
        Dim flag As Boolean = False
        Dim coName As String = ""
        Dim dtO, dtC As Date
        If e.Arguments.Count > 0 Then
            coName = CStr(e.Arguments(0))
            dtO = CDate(e.Arguments(1))
            dtC = CDate(e.Arguments(2))
        End If

        e.Sleep(1)
        e.Window.AutoCounterStart(eShowAutoCounter.Details)

        e.Window.Message = "Generating new company code ... "

        Dim cNewID As String = ""
        Dim uniq As String = ""
        Dim areaVAL As String = ""
        uniq = NameField
        areaVAL = coName
        Dim mylockId As Integer = MyLock.SetLock()
        If MyLock.IsLocked(mylockId) Then
            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB
                    If IsEmpty(areaVAL) = False Then
                        areaVAL = areaVAL.ToSave
                        If IsNullDate(dtO) = False And IsNullDate(dtC) = False Then
                            uniq &= ", open_dt, close_dt " : areaVAL &= ", " & dtO.ToSave(eDataBaseTyp.MDB) : areaVAL &= ", " & dtC.ToSave(eDataBaseTyp.MDB)
                        End If
                    End If
                    Dim uniqTable_Pwd As String = CompanyData.Pwd
                    Dim uniqTable_ConnString As String = oMDB.mkAdvConnString(SystemData.Master.SysPath & CompanyData.DbFileName, uniqTable_Pwd, True)
                    If (IsEmpty(uniq) = False) AndAlso (IsEmpty(areaVAL) = False) Then
                        cNewID = GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, CompanyData.TableName, IdField, 3, CompanyData.ConnString, uniq, areaVAL, True)
                    Else
                        cNewID = GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, CompanyData.TableName, IdField, 3, CompanyData.ConnString, True)
                    End If
                Case eDataBaseTyp.MySQL
            End Select
            MyLock.SetUnLock(mylockId)
        End If

        If IsEmpty(cNewID) = False Then
            e.Window.MessageAppend = "(" & cNewID.ToString() & ")"
            e.Window.Message = "Creating data folder ..."

            ' Each step runs only if the one before succeeded; a missing folder or a failed copy
            ' leaves the result "".
            If NewFolder(cNewID) Then
                e.Window.Message = "Creating data files ..."

                If CopyDataFile(cNewID) Then

                    e.Window.Message = "Updating company information on business datatabase ..."
                    Try
                        Select Case BusinessData.Master.DataBaseType
                            Case eDataBaseTyp.MDB
                                Dim mdbPath As String = AddBs(SystemData.Master.MyServer) & _
                                                        AddBs(SystemData.Master.FolderRootData) & _
                                                        cNewID & "\" & BusinessData.Master.DataFile
                                Dim dbConnMdb As String = oMDB.mkConnString(mdbPath, BusinessData.Master.DataFilePwd)

                                Dim coTable As String = "" : coTable = SystemData.Master.CompanyData.TableName
                                If oMDB.IsTableExist(coTable, SystemData.Master.CompanyData.ConnString) Then
                                    Dim bsCO As New BindingSource
                                    ' The row is read back from the system company table by the
                                    ' new code, which relies on code generation having stored the
                                    ' row.
                                    bsCO.DataSource = oMDB.openQuery("SELECT TOP 1 * FROM " & coTable & " WHERE " & IdField & "=" & cNewID.ToSave, SystemData.Master.CompanyData.ConnString, Nothing)
                                    bsCO.MoveFirst()
                                    Dim SqlStr As String = ""
                                    SqlStr = oMDB.Scripts.UpdateCommand(bsCO)
                                    oMDB.Run.UpdateCommand(SqlStr, dbConnMdb)
                                End If
                            Case eDataBaseTyp.SQLServer
                            Case eDataBaseTyp.MySQL
                        End Select
                    Catch ex As Exception

                    End Try
                    flag = True
                End If
            End If

        End If
        If flag Then
            e.Result = cNewID
        Else
            e.Result = ""
        End If
    End Sub
    ''' <summary>
    ''' Creates MyServer\FolderRootData\&lt;code&gt;. A folder that already exists counts as
    ''' success. Non-MDB types and any file system error return False.
    ''' </summary>
    Private Shared Function NewFolder(ByVal NewCoCode As String) As Boolean
        Dim retval As Boolean = False
        Select Case BusinessData.Master.DataBaseType
            Case eDataBaseTyp.MDB
                Try
                    Dim MyNewDataPath As String = AddBs(SystemData.Master.MyServer) & _
                                                  AddBs(SystemData.Master.FolderRootData) & _
                                                  NewCoCode
                    If My.Computer.FileSystem.DirectoryExists(MyNewDataPath) = False Then
                        My.Computer.FileSystem.CreateDirectory(MyNewDataPath)
                    Else

                    End If
                    retval = True
                Catch ex As Exception

                End Try
            Case eDataBaseTyp.MySQL, eDataBaseTyp.SQLServer
        End Select
        Return (retval)
    End Function

    ''' <summary>
    ''' Copies the template DataFile from the root of FolderRootData into the company folder,
    ''' overwriting any file already there. Fails when the folder does not exist, so NewFolder must
    ''' run first.
    ''' </summary>
    Private Shared Function CopyDataFile(ByVal NewCoCode As String) As Boolean
        Dim retval As Boolean = False
        Select Case BusinessData.Master.DataBaseType
            Case eDataBaseTyp.MDB
                Try
                    If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                        Dim FromPath As String = AddBs(SystemData.Master.MyServer) & _
                                                 AddBs(SystemData.Master.FolderRootData)
                        Dim MyNewDataPath As String = FromPath & _
                                                  AddBs(NewCoCode)
                        Dim FromFile As String = FromPath & BusinessData.Master.DataFile
                        If My.Computer.FileSystem.DirectoryExists(MyNewDataPath) Then
                            My.Computer.FileSystem.CopyFile(FromFile,
                                MyNewDataPath & BusinessData.Master.DataFile,
                                True)
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Catch ex As Exception

                End Try
            Case eDataBaseTyp.MySQL, eDataBaseTyp.SQLServer
        End Select
        Return (retval)
    End Function

    ''' <summary>
    ''' Generates a code for a new company without a progress window; progress messages are written
    ''' only when e is supplied. A null open date returns "" before the lock is taken.
    ''' </summary>
    Friend Shared Function GenCompanyIDs(ByVal coName As String, ByVal openDt As Date, _
                                         Optional ByVal e As ProgressEventArgs = Nothing) As String
        Dim retval As String = ""
        ' xValid records that coName was blank on entry; a blank name is saved as "New Company"
        ' and renamed after the code is known.
        Dim xValid As Boolean = IsEmpty(coName)
        coName = IIf(IsEmpty(coName), "New Company", coName)
        If IsNullDate(openDt) Then Return (retval)

        Dim cName As String = coName
        Dim closeDt As Date = Period.GenClosingDt(openDt).Date
        Dim periodStr As String = Period.mkPERIOD(openDt, closeDt)

        If e IsNot Nothing Then
            e.Message = "Generating new company code ..." : e.PerformStep()
        End If

        Dim uniq As String = ""
        Dim areaVAL As String = ""
        uniq = NameField
        areaVAL = cName
        Dim connMaster As String = CompanyData.ConnString
        Dim mylockId As Integer = MyLock.SetLock()
        If MyLock.IsLocked(mylockId) Then
            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB
                    If IsEmpty(areaVAL) = False Then
                        areaVAL = areaVAL.ToSave
                        If IsNullDate(openDt) = False And IsNullDate(closeDt) = False Then
                            uniq &= ", open_dt, close_dt " : areaVAL &= ", " & openDt.ToSave(eDataBaseTyp.MDB) : areaVAL &= ", " & closeDt.ToSave(eDataBaseTyp.MDB)
                        End If
                    End If
                    Dim uniqTable_Pwd As String = CompanyData.Pwd
                    Dim uniqTable_ConnString As String = oMDB.mkAdvConnString(SystemData.Master.SysPath & CompanyData.DbFileName, uniqTable_Pwd, True)
                    If (IsEmpty(uniq) = False) AndAlso (IsEmpty(areaVAL) = False) Then
                        retval = GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, CompanyData.TableName, IdField, 3, connMaster, uniq, areaVAL, True)
                    Else
                        retval = GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, CompanyData.TableName, IdField, 3, connMaster, True)
                    End If
                    If e IsNot Nothing Then
                        e.Message = "Generating new company code ... (" & retval & ")" : e.PerformStep()
                    End If
                Case eDataBaseTyp.SQLServer
                    If IsEmpty(areaVAL) = False Then
                        areaVAL = areaVAL.ToSave
                        If IsNullDate(openDt) = False And IsNullDate(closeDt) = False Then
                            uniq &= ", open_dt, close_dt " : areaVAL &= ", " & openDt.ToSaveSql : areaVAL &= ", " & closeDt.ToSaveSql
                        End If
                    End If
                    If (IsEmpty(uniq) = False) AndAlso (IsEmpty(areaVAL) = False) Then
                        retval = GenID.GetInsertedID.Chars(eDataBaseTyp.SQLServer, CompanyData.TableName, IdField, 3, oSQL.MasterConnString, uniq, areaVAL, True)
                    Else
                        retval = GenID.GetInsertedID.Chars(eDataBaseTyp.SQLServer, CompanyData.TableName, IdField, 3, oSQL.MasterConnString, True)
                    End If
                    If e IsNot Nothing Then
                        e.Message = "Generating new company code ... (" & retval & ")" : e.PerformStep()
                    End If
                Case eDataBaseTyp.MySQL

            End Select
            If e IsNot Nothing Then
                e.MessageAppend = " : OK"
            End If
            MyLock.SetUnLock(mylockId)
        End If


        ' Example: code "007" gives "New Company 7", because Val drops the leading zeros; a code
        ' starting with a letter, such as "A01", gives "New Company 0".
        If xValid And IsEmpty(retval) = False Then
            Dim newName As String = coName
            newName &= Space(1)
            newName &= Val(retval).ToString.Trim
            If e IsNot Nothing Then
                e.Message = "Rectify company name ... " & newName & _
                            " (" & retval & ")" : e.PerformStep()
            End If

            Dim x As sUpdateSQL : x = Nothing
            x.TABLEc = CompanyData.TableName
            x.WHEREc = IdField & "=" & retval.ToSave
            x.SETc = NameField & "=" & newName.ToSave
            ' The rename runs on CompanyData.ConnString and on the system type that generated the
            ' code.
            x.Run(SystemData.Master.SystemDatabaseType, CompanyData.ConnString)

        End If

        If e IsNot Nothing And IsEmpty(retval) = False Then
            e.MessageAppend = " : OK"
        End If

        Return (retval)
    End Function
    ''' <summary>
    ''' Server business data only; an empty code or an empty database name returns False. When the
    ''' database exists, its first company row is copied into the system company table under the new
    ''' code. e must be supplied in that case, because it is used without a Nothing check.
    ''' </summary>
    Friend Shared Function RestoreServerToCompanyTable(ByVal cNewID As String, _
                                                       Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
        Dim retval As Boolean = False
        If IsEmpty(cNewID) Then Return (retval)

        If BusinessData.Master.DataBaseType <> eDataBaseTyp.SQLServer Then Return (retval)


        Dim NewServerDatabaseName As String = ""
        NewServerDatabaseName = Server.GetNewServerDatabaseNameForNewCo(cNewID)
        If IsEmpty(NewServerDatabaseName) Then Return (False)


        If oSQL.IsDatabaseExist5(NewServerDatabaseName) Then
            e.Message = "Restoring company info. from existing database : " & NewServerDatabaseName : e.PerformStep()
            Dim coTable As String = ""
            coTable = CompanyData.TableName
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                Case eDataBaseTyp.SQLServer
                    Select Case SystemData.Master.SystemDatabaseType
                        Case eDataBaseTyp.MDB
                            Dim xConnDb As String = oSQL.ConnStringOfAnyBusiness(NewServerDatabaseName)
                            If oSQL.IsTableExist5(coTable, xConnDb) Then
                                Dim bsCO As New BindingSource
                                bsCO.DataSource = oSQL.openQuery("SELECT TOP 1 * FROM " & coTable, xConnDb, Nothing, -100)
                                bsCO.MoveFirst()
                                bsCO.Current("co_code") = cNewID
                                Dim SqlStr As String = ""
                                SqlStr = oSQL.Scripts.UpdateCommand(bsCO, "co_code")
                                e.PerformStep()
                                oMDB.Run.UpdateCommand(SqlStr, CompanyData.ConnString)
                                ' True means the row was copied; a missing company table in the
                                ' business database leaves False.
                                retval = True
                            End If
                        Case eDataBaseTyp.SQLServer
                            Dim xConnDb As String = oSQL.ConnStringOfAnyBusiness(NewServerDatabaseName)
                            If oSQL.IsTableExist5(coTable, xConnDb) Then
                                Dim bsCO As New BindingSource
                                bsCO.DataSource = oSQL.openQuery("SELECT TOP 1 * FROM " & coTable, xConnDb, Nothing, -100)
                                bsCO.MoveFirst()
                                bsCO.Current("co_code") = cNewID
                                Dim SqlStr As String = ""
                                SqlStr = oSQL.Scripts.UpdateCommand(bsCO, "co_code")
                                e.PerformStep()
                                oSQL.Run.UpdateCommand(SqlStr, oSQL.MasterConnString)
                                retval = True
                            End If
                        Case eDataBaseTyp.MySQL
                    End Select
                Case eDataBaseTyp.MySQL
                Case Else
            End Select

        End If

        Return (retval)
    End Function

    ''' <summary>
    ''' Server business data only. Returns True as soon as the database is restored from the backup;
    ''' copying the company row afterwards does not affect the result. e must be supplied, because
    ''' it is used without a Nothing check.
    ''' </summary>
    Friend Shared Function CreateBusinessServerFromBak(ByVal cNewID As String, _
                                                        Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
        Dim retval As Boolean = False
        If IsEmpty(cNewID) Then Return (retval)

        If BusinessData.Master.DataBaseType <> eDataBaseTyp.SQLServer Then Return (retval)
        Dim NewServerDatabaseName As String = ""
        NewServerDatabaseName = Server.GetNewServerDatabaseNameForNewCo(cNewID)
        If IsEmpty(NewServerDatabaseName) Then Return (False)

        e.Message = "Creating new business database : " & NewServerDatabaseName : e.PerformStep()
        If oSQL.DDL.CreateDatabaseFromBak(cNewID) Then
            retval = True

            e.Message = "Updating company information on business datatabase ..." : e.PerformStep()
            Dim CONDITION As String = " co_code=" & cNewID.ToSave
            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB
                    Dim mdbPath As String = AddBs(SystemData.Master.MyServer) & _
                                            AddBs(SystemData.Master.FolderRootData) & _
                                            cNewID & "\" & BusinessData.Master.DataFile

                    Dim dbConnMdb As String = oMDB.mkConnString(mdbPath, BusinessData.Master.DataFilePwd)
                    Dim coTable As String = "" : coTable = SystemData.Master.CompanyData.TableName
                    If oMDB.IsTableExist(coTable, SystemData.Master.CompanyData.ConnString) Then
                        Dim bsCO As New BindingSource
                        bsCO.DataSource = oMDB.openQuery("SELECT TOP 1 * FROM " & coTable & " WHERE " & IdField & "=" & cNewID.ToSave, SystemData.Master.CompanyData.ConnString, Nothing)
                        bsCO.MoveFirst()
                        Dim SqlStr As String = ""
                        ' The MDB system row is turned into an update script and run on
                        ' oSQL.MasterConnString.
                        SqlStr = oSQL.Scripts.UpdateCommand(bsCO)
                        e.MessageAppend = " MDB to " & NewServerDatabaseName
                        e.PerformStep()
                        oSQL.Run.UpdateCommand(SqlStr, oSQL.MasterConnString)
                    End If

                Case eDataBaseTyp.SQLServer
                    Dim xConnDb As String = oSQL.ConnStringOfAnyBusiness(NewServerDatabaseName)
                    ' The company table in the new database is replaced with a copy from master
                    ' filtered to this code, so the new database holds only this company's row.
                    If oSQL.IsTableExist5(SystemData.Master.CompanyData.TableName, xConnDb) Then _
                        oSQL.DDL.RemoveTable(SystemData.Master.CompanyData.TableName, NewServerDatabaseName, True)
                    e.PerformStep()
                    e.MessageAppend = " company table to " & NewServerDatabaseName
                    oSQL.DDL.CreateCopyDbToDb(SystemData.Master.CompanyData.TableName,
                                              "master",
                                              NewServerDatabaseName, "", "",
                                              CONDITION, False, True
                                              )
                Case eDataBaseTyp.MySQL
            End Select
        End If

        Return (retval)
    End Function
    ''' <summary>
    ''' MDB business data only: creates the folder, copies the template file and writes the company
    ''' row, reporting each step through e. e must be supplied, because it is used without a Nothing
    ''' check.
    ''' </summary>
    Friend Shared Function CopyBusinessMDB(ByVal cNewID As String, _
                                           Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
        Dim retval As Boolean = False
        If IsEmpty(cNewID) Then Return (retval)

        If BusinessData.Master.DataBaseType <> eDataBaseTyp.MDB Then Return (retval)
        If IsEmpty(cNewID) = False Then
            'NEW FOLDER
            e.MessageAppend = "(" & cNewID.ToString() & ")"
            e.PerformStep()
            e.Message = "Creating data folder ..." & AddBs(SystemData.Master.FolderRootData) & cNewID : e.PerformStep()

            Dim newFolderResult As Boolean = False
            Try
                Dim MyNewDataPath As String = AddBs(SystemData.Master.MyServer) & _
                                              AddBs(SystemData.Master.FolderRootData) & _
                                              cNewID
                If My.Computer.FileSystem.DirectoryExists(MyNewDataPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(MyNewDataPath)
                Else

                End If
                ' An existing folder counts as created, just as in NewFolder.
                newFolderResult = True
            Catch ex As Exception

            End Try
            If newFolderResult Then
                'COPY DATA FILE
                e.Message = "Creating data files ..." & AddBs(SystemData.Master.FolderRootData) &
                            " To " & AddBs(SystemData.Master.FolderRootData) & cNewID : e.PerformStep()
                Dim copyResult As Boolean = False
                Try
                    Dim FromPath As String = AddBs(SystemData.Master.MyServer) & _
                                             AddBs(SystemData.Master.FolderRootData)
                    Dim MyNewDataPath As String = FromPath & _
                                                  AddBs(cNewID)
                    Dim FromFile As String = FromPath & BusinessData.Master.DataFile
                    If My.Computer.FileSystem.DirectoryExists(MyNewDataPath) Then
                        ' The template is copied with overwrite, so an old data file in a reused
                        ' folder is replaced.
                        My.Computer.FileSystem.CopyFile(FromFile,
                            MyNewDataPath & BusinessData.Master.DataFile,
                            True)
                        copyResult = True
                    End If
                Catch ex As Exception

                End Try

                If copyResult Then
                    'COMPANY TABLE UPDATE
                    e.Message = "Updating company information on business datatabase ..." : e.PerformStep()

                    Dim updateResult As Boolean = False
                    Try
                        Dim mdbPath As String = AddBs(SystemData.Master.MyServer) & _
                                                      AddBs(SystemData.Master.FolderRootData) & _
                                                      cNewID & "\" & BusinessData.Master.DataFile
                        Dim dbConnMdb As String = oMDB.mkConnString(mdbPath, BusinessData.Master.DataFilePwd)
                        Dim coTable As String = "" : coTable = SystemData.Master.CompanyData.TableName
                        If oMDB.IsTableExist(coTable, SystemData.Master.CompanyData.ConnString) Then
                            Dim bsCO As New BindingSource
                            ' The row is read from the system company table by the new code and
                            ' applied to the new data file through its own connection string.
                            bsCO.DataSource = oMDB.openQuery("SELECT TOP 1 * FROM " & coTable & " WHERE " & IdField & "=" & cNewID.ToSave, SystemData.Master.CompanyData.ConnString, Nothing)
                            bsCO.MoveFirst()
                            Dim SqlStr As String = ""
                            SqlStr = oMDB.Scripts.UpdateCommand(bsCO)
                            e.PerformStep()
                            oMDB.Run.UpdateCommand(SqlStr, dbConnMdb)
                        End If

                        updateResult = True
                    Catch ex As Exception

                    End Try

                    ' The return depends only on the copy; a failed or skipped company row update
                    ' still yields True.
                    retval = True
                End If
            End If

        End If
        Return (retval)
    End Function

End Class
End Namespace
