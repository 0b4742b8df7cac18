' Formats, checks and stores company-level settings. Period builds and validates a company's
' opening-to-closing date range against the business period. Pwd reads, sets, changes and removes
' the password held in the company register through Master.GetInfo and Master.EditSave. Server
' maps company codes to server database names and checks the company table's columns. Status
' reports whether companies, codes and data files exist. Options holds startup switches whose
' guarded setters start the login and company-open flows; most queries pick MDB, SQL Server or
' MySQL calls from the configured database type, and a few results are cached in shared fields
' once they turn true.
Option Explicit On 
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Collections.Generic

Imports MyLib = HisabSys.oLIB
Imports DT = HisabSys.DataMaster
Imports HisabSys.DataMaster

Namespace HisabSys.SystemData.Company
    ''' <summary>
    ''' Builds date-range text for the open company and checks a company's stored dates against the
    ''' business period; the year span used to derive closing dates is shared state held here.
    ''' </summary>
    Public Class Period
        Public Shared ReadOnly Property Current As String
            Get
                ' Stays empty when no company is open, so callers can show it without checking
                ' first.
                Current = ""
                If Master.EmptyCo Then Exit Property
                ' The CenturyOn setting picks four-digit or two-digit years for the opening and
                ' closing dates of the open company.
                Current = mkPERIOD(Master.Info.OpeningDt, Master.Info.ClosingDt, HisabSys.SystemData.Master.CenturyOn)
            End Get
        End Property
        ''' <summary>
        ''' Returns the two dates as "start  to  end" with two spaces on each side of "to", for
        ''' example a year-long range prints as two ddMMyyyy strings joined that way; it returns an
        ''' empty string when the date checks fail.
        ''' </summary>
        Public Shared Function mkPERIOD(dt1 As Date, dt2 As Date, yCentury As Boolean) As String
            mkPERIOD = ""
            ' Because the two tests are joined with Or, the block is skipped only when the date
            ' equals both Nothing and DateNull at once.
            If dt1.Date <> Nothing Or dt1.Date <> MyLib.Dates.DateNull Then
                If dt2.Date <> Nothing Or dt2.Date <> MyLib.Dates.DateNull Then
                    If yCentury Then
                        mkPERIOD = dt1.ToString(MyLib.Dates.Formats.ddMMyyyy).Trim & "  to  " & dt2.ToString(MyLib.Dates.Formats.ddMMyyyy).Trim
                    Else
                        mkPERIOD = dt1.ToString(MyLib.Dates.Formats.ddMMyy).Trim & "  to  " & dt2.ToString(MyLib.Dates.Formats.ddMMyy).Trim
                    End If
                End If
            End If
        End Function
        ''' <summary>
        ''' Shorthand that always formats with four-digit years; chkPeriodValidity uses it in its
        ''' mismatch message.
        ''' </summary>
        Public Shared Function mkPERIOD(dt1 As Date, dt2 As Date) As String
            mkPERIOD = mkPERIOD(dt1, dt2, True)
        End Function

        ''' <summary>
        ''' Number of years a company period covers; GenClosingDt reads it through SpanYear, and
        ''' only SetSpanYear can change it.
        ''' </summary>
        Private Shared SpanYear_v As Integer = 1 ' 1Year, 2 Year, 3 Year and etc
        Public Shared ReadOnly Property SpanYear As Integer
            Get
                SpanYear = SpanYear_v
            End Get
        End Property

        ''' <summary>
        ''' The new span is applied only when the caller passes the Master.z_code value; any other
        ''' string leaves the span unchanged without an error.
        ''' </summary>
        Public Shared Sub SetSpanYear(security As String, nYear As Integer)
            If security = HisabSys.SystemData.Master.z_code Then
                ' Zero or a negative count falls back to one year, so GenClosingDt never gets a
                ' closing date earlier than the opening date.
                nYear = IIf(nYear <= 0, 1, nYear)
                SpanYear_v = nYear
            End If
        End Sub
        ''' <summary>
        ''' Adds the span in years, then steps back one day. For example, an opening on the first
        ''' day of a month with span 2 closes on the last day of the month before, two years later.
        ''' </summary>
        Shared Function GenClosingDt(OpenDt As Date) As Date
            GenClosingDt = OpenDt.AddYears(SpanYear)
            GenClosingDt = GenClosingDt.AddDays(-1)
        End Function

        'Security: Exclusively access from Stactic class Company.
        Public Shared Function chkPeriodValidity(cCoCode As String) As Boolean
            ' The result stays False unless the stored dates are in order, and a business-period
            ' mismatch can turn it back to False.
            Dim bResult As Boolean = False
            '1. Check the opening and closing dates should be empty
            Dim msg As String = ""
            Dim OpenDt, CloseDt As Date
            ' Passes True, so an unknown or blank code already shows its own message here, and the
            ' function then returns False without a second dialog.
            If Status.chkCoCodePresent(cCoCode, True) Then
                ' The dates are cleared first, so the following test is always true and both dates
                ' are always read from the register.
                OpenDt = Nothing : CloseDt = Nothing
                If OpenDt = Nothing And CloseDt = Nothing Then
                    OpenDt = CDate(Master.GetInfo(cCoCode, eCompanyInfoTYP.OpenDt))
                    ' Time parts are dropped so that the later comparisons work on calendar days
                    ' only.
                    OpenDt = OpenDt.Date
                    CloseDt = CDate(Master.GetInfo(cCoCode, eCompanyInfoTYP.CloseDt))
                    CloseDt = CloseDt.Date
                End If

                ' With one or both dates empty, the message names each empty one, for example
                ' "Empty Opening date and Empty Closing date", and the result stays False.
                If OpenDt = Nothing Or CloseDt = Nothing Then
                    msg = IIf(OpenDt = Nothing, "Empty Opening date", "")
                    msg += IIf(msg.Length > 0 And CloseDt = Nothing, " and ", "") + IIf(CloseDt = Nothing, "Empty Closing date", "")
                Else
                    ' Equal dates are accepted, so a one-day period is valid.
                    bResult = (OpenDt <= CloseDt)
                    If Not bResult Then
                        If OpenDt > CloseDt Then
                            msg = "Opening date is greater than Closing date !" + vbNewLine + vbNewLine _
                                + "Opening date: " + OpenDt.ToString("d") + vbNewLine _
                                + "Closing date: " + CloseDt.ToString("d")
                        End If
                    End If
                End If

                ' The business-period comparison runs only when a period table is loaded; when it
                ' runs, its message replaces any earlier one.
                If BusinessData.Period.PeriodTable.Length > 0I Then
                    'Check Matched with business year
                    Dim pd As sPeriods = Nothing
                    pd = BusinessData.Period.GetBusinessPeriod(cCoCode)
                    ' sPeriods.IsCompareValid decides the match; when it fails, the message shows
                    ' both ranges so the user can correct the opening date.
                    If Not pd.IsCompareValid(OpenDt, CloseDt) Then
                        msg = "Mismatched Company period with the business period." + vbNewLine + vbNewLine
                        msg += "Company period: " + mkPERIOD(OpenDt, CloseDt) + vbNewLine
                        msg += "Business period:  " + pd.Period + vbNewLine + vbNewLine
                        msg += "Rectify Company Opening date accordingly."
                        bResult = False
                    End If
                End If
            End If

            ' The user is told only about a failure that carries a message; a success returns
            ' silently.
            If Not bResult Then
                If msg.Length > 0 Then MyLib.Msg.Show(msg, "COMPANY PERIOD OF [" & cCoCode & "]", MyLib.Msg.eMsgBtns.OK, MyLib.Msg.eMsgIcon.Information)
            End If

            chkPeriodValidity = bResult
        End Function

        ''' <summary>
        ''' Returns the business period from BusinessData.Period.GetBusinessPeriod without a company
        ''' code, in contrast to the per-company call in chkPeriodValidity.
        ''' </summary>
        Public Shared ReadOnly Property Business As sPeriods
            Get
                Business = Nothing
                Business = BusinessData.Period.GetBusinessPeriod
            End Get
        End Property '#End Property: GetBus.Period


    End Class
    ''' <summary>
    ''' Password handling for one company code; the password is stored in the register's pwd field
    ''' and is read back through eCompanyInfoTYP.Pwd.
    ''' </summary>
    Public Class Pwd
        'Password property
        Public Shared Function IsPwdProtected(cCODE As String) As Boolean
            Dim bResult As Boolean = False
            ' An empty code counts as unprotected; otherwise any non-blank stored value, after
            ' trimming, means the company is protected.
            If cCODE.Length > 0I Then bResult = (Master.GetInfo(cCODE, eCompanyInfoTYP.Pwd).ToString.Trim <> "")
            IsPwdProtected = bResult
        End Function
        ''' <summary>
        ''' Returns True for a company without a password; otherwise it does an exact,
        ''' case-sensitive comparison with the stored text.
        ''' </summary>
        Public Shared Function IsMatched(cCODE As String, cPwdByUsr As String) As Boolean
            'Either matched or NO PASSWORD
            Dim bResult As Boolean = False
            Dim pwd As String = ""
            If IsPwdProtected(cCODE) Then
                pwd = Master.GetInfo(cCODE, eCompanyInfoTYP.Pwd)
                bResult = (cPwdByUsr.ToString = pwd)
            Else
                bResult = True
            End If
            IsMatched = bResult
        End Function
        ''' <summary>
        ''' Same as IsMatched, except that an empty password from the caller opens the password
        ''' prompt; the result is True only when that prompt returns OK.
        ''' </summary>
        Public Shared Function IsMatchedDialog(cCODE As String, cPwdByUsr As String) As Boolean
            'Either matched or NO PASSWORD
            Dim bResult As Boolean = False
            Dim pwd As String = ""
            If IsPwdProtected(cCODE) Then
                pwd = Master.GetInfo(cCODE, eCompanyInfoTYP.Pwd)
                If cPwdByUsr = "" Then
                    bResult = (MyLib.Dialogs.Pwd.MatchPwd(pwd) = DialogResult.OK)
                Else
                    bResult = (cPwdByUsr.ToString = pwd)
                End If
            Else
                bResult = True
            End If
            IsMatchedDialog = bResult
        End Function
        ''' <summary>
        ''' Only sets a password when none exists; for a protected company it returns False at once,
        ''' and ChangeIt must be used instead.
        ''' </summary>
        Public Shared Function SetNew(cCODE As String, Optional cPwd As String = "") As Boolean
            SetNew = False
            If Not IsPwdProtected(cCODE) Then
                ' With no password supplied, the user types one; cancelling or leaving it empty
                ' ends the call without saving.
                If cPwd = "" Then cPwd = MyLib.Dialogs.Pwd.TypePwd
                If cPwd <> "" Then
                    SetNew = Master.EditSave(cCODE, "pwd", cPwd)
                    If SetNew Then
                        SystemData.HisabStatusBar.SetMsgText("Password sets successfully", False)
                    End If
                End If
            End If
        End Function
        ''' <summary>
        ''' The user must first confirm the current password in the prompt; a company without a
        ''' password returns False here, so SetNew is the way to create one.
        ''' </summary>
        Public Shared Function ChangeIt(cCODE As String, Optional cPwd As String = "") As Boolean
            ChangeIt = False
            If IsPwdProtected(cCODE) AndAlso IsMatchedDialog(cCODE, "") Then
                If cPwd = "" Then cPwd = MyLib.Dialogs.Pwd.TypePwd
                If cPwd <> "" Then
                    ' IsMatchedDialog with a non-empty value compares it with the current
                    ' password, so the save happens only when the new password differs. Entering
                    ' the same password again returns False and saves nothing.
                    If IsMatchedDialog(cCODE, cPwd) = False Then
                        ChangeIt = Master.EditSave(cCODE, "pwd", cPwd)
                        If ChangeIt Then
                            SystemData.HisabStatusBar.SetMsgText("Password changes successfully", False)
                        End If
                    Else
                    End If
                End If
            End If
        End Function
        ''' <summary>
        ''' A passed password is checked directly, while an empty one opens the prompt; for an
        ''' unprotected company the check passes, and the confirmation still runs.
        ''' </summary>
        Public Shared Function RemoveIt(cCODE As String, Optional cPwd As String = "") As Boolean
            RemoveIt = False
            Dim bMatched As Boolean = IsMatchedDialog(cCODE, cPwd)
            If bMatched Then
                ' No is the default button, so pressing Enter does not remove the password; saving
                ' an empty string makes IsPwdProtected return False afterwards.
                If MessageBox.Show("Are you sure to remove company's password ?" & Space(15), "COMPANY PASSWORD", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    RemoveIt = Master.EditSave(cCODE, "pwd", "")
                    If RemoveIt Then
                        SystemData.HisabStatusBar.SetMsgText("Password removes successfully", False)
                    End If
                End If
            End If
        End Function

    End Class
    ''' <summary>
    ''' Works out how company databases are named on the server and checks that the company table
    ''' exists with the expected columns.
    ''' </summary>
    Public NotInheritable Class Server
        Private Shared ValidCompanyTable_v As Boolean
        Public Shared ReadOnly Property ValidCompanyTable As Boolean
            Get
                ' Only a True result is kept. A False result runs the table and column checks
                ' again on each read, so a table created later is picked up.
                If Not ValidCompanyTable_v Then ValidCompanyTable_v = chkValidCompanyTablePresent()
                Return ValidCompanyTable_v
            End Get
        End Property
        ''' <summary>
        ''' For MDB the result stays False, because neither the existence check nor the column check
        ''' has an MDB branch.
        ''' </summary>
        Private Shared Function chkValidCompanyTablePresent() As Boolean
            Dim bValid As Boolean = False

            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                Case eDataBaseTyp.SQLServer
                    bValid = HisabSys.DataMaster.oSQL.IsTableExist(HisabSys.SystemData.Master.CompanyData.TableName, BusinessData.Master.ConnString)
                Case eDataBaseTyp.MySQL
                    bValid = HisabSys.DataMaster.oMySQL.IsTableExist(HisabSys.SystemData.Master.CompanyData.TableName, BusinessData.Master.ConnString)
            End Select
            If bValid Then
                bValid = False
                Try
                    Dim ComapnyFld As String = HisabSys.SystemData.Master.CompanyData.TableStruct
                    Dim GotFld As String = ""
                    ' WHERE 1=0 returns no rows but still gives the column list, so only the
                    ' table's schema is fetched.
                    Dim sql As String = "SELECT " + ComapnyFld + " FROM " + HisabSys.SystemData.Master.CompanyData.TableName + " WHERE 1=0  "
                    Dim dt As New DataTable
                    Select Case BusinessData.Master.DataBaseType
                        Case eDataBaseTyp.MDB
                        Case eDataBaseTyp.SQLServer
                            dt = oSQL.openQuery(sql, BusinessData.Master.ConnString, Nothing, -100)
                        Case eDataBaseTyp.MySQL
                            dt = oMySQL.openQuery(sql, BusinessData.Master.ConnString)
                    End Select

                    For Each dc As DataColumn In dt.Columns
                        ' Column names are lower-cased and joined with ", ", for example "co_code,
                        ' name" for two columns.
                        GotFld += IIf(GotFld.Length > 0I, ", ", "") + dc.ColumnName.ToString.ToLower
                    Next
                    ' TableStruct must list the same columns in the same order with the same ", "
                    ' separator; extra spaces or a different order give False.
                    bValid = (ComapnyFld.ToString.ToLower = GotFld.ToString.ToLower)

                Catch ex As Exception
                    ' Any failure while querying the schema ends the application; the function
                    ' still returns False to its caller.
                    Application.Exit()
                Finally
                End Try
            End If

            chkValidCompanyTablePresent = bValid
        End Function
        ''' <summary>
        ''' A company database is the business catalog name with the code appended, for example
        ''' catalog "Hisab" and code "001" give "Hisab001"; an empty code or an empty catalog gives
        ''' "".
        ''' </summary>
        Public Shared Function GetNewServerDatabaseNameForNewCo(CoCode As String) As String
            GetNewServerDatabaseNameForNewCo = ""
            If CoCode.Length > 0I Then
                If BusinessData.Master.DataCatalog.Length > 0I Then
                    GetNewServerDatabaseNameForNewCo = BusinessData.Master.DataCatalog + CoCode
                End If
            End If
        End Function
        Public Shared Function GetDatabaseNameByCode(CoCode As String) As String
            GetDatabaseNameByCode = GetNewServerDatabaseNameForNewCo(CoCode)
        End Function
        ''' <summary>
        ''' Takes the last three characters as the code, so "Hisab001" gives "001"; names of three
        ''' characters or fewer, and empty names, give "".
        ''' </summary>
        Public Shared Function GetCoCodeFromDatabaseName(db As String) As String
            If IsEmpty(db) Then Return ""
            If db.Length > 3I Then
                GetCoCodeFromDatabaseName = db.Substring(db.Length - 3I)
            Else
                GetCoCodeFromDatabaseName = ""
            End If

        End Function
        ''' <summary>
        ''' Rebuilds the name from its trailing code and compares the two without regard to case, so
        ''' only names of the form catalog plus code match.
        ''' </summary>
        Public Shared Function IsCatalogMatchedDatabaseName(db As String) As Boolean
            IsCatalogMatchedDatabaseName = False
            If Not IsEmpty(db) Then
                IsCatalogMatchedDatabaseName = (GetDatabaseNameByCode(GetCoCodeFromDatabaseName(db)).ToLower = db.ToLower)
            End If
        End Function
        'END


        Private Shared ListOfCompanyDatabases_v As List(Of String)
        ''' <summary>
        ''' Each read rebuilds the shared list from the server, and bCoCode chooses between bare
        ''' codes and full database names; the list is returned even when it is empty.
        ''' </summary>
        Public Shared ReadOnly Property ListOfCompanyDatabases(Optional ByVal bCoCode As Boolean = False) As List(Of String)
            Get
                If IsCompanyDatabasesPresentIsServer(bCoCode) Then

                End If
                ListOfCompanyDatabases = ListOfCompanyDatabases_v
            End Get
        End Property
        ''' <summary>
        ''' Always replaces the list with a new one before querying, so no entries carry over from
        ''' an earlier call.
        ''' </summary>
        Private Shared Function IsCompanyDatabasesPresentIsServer(Optional ByVal bCoCode As Boolean = False) As Boolean
            Dim bExist As Boolean = False
            ListOfCompanyDatabases_v = New List(Of String)
            Dim BusDbNm As String = BusinessData.Master.DataCatalog.ToString
            ' Lists SQL Server databases through the master connection whose names start with the
            ' catalog name, leaving out the catalog database itself; quotes in the prefix are
            ' doubled for the LIKE literal.
            Dim sql As String = "SELECT name FROM sys.databases WHERE name LIKE '" & BusDbNm.Replace("'", "''") & "%' AND name <>" & MyLib.Strings.ToSave(BusDbNm)
            Using dr As SqlDataReader = oSQL.Reader(sql, oSQL.MasterConnString)
            If dr.HasRows Then
                Do While dr.Read
                    Dim DB As String = dr("name").ToString.Trim
                    If DB.Length >= (BusDbNm.Length + 3) Then
                        ' Only names with three numeric characters right after the prefix count as
                        ' company databases, for example "Hisab001" but not "HisabArc".
                        If IsNumeric(DB.Substring(BusDbNm.Length, 3)) Then
                            If bCoCode Then
                                ' Adds only the three-character code, for example "001"; the other
                                ' branch keeps the full database name.
                                ListOfCompanyDatabases_v.Add(DB.Substring(BusDbNm.Length, 3).ToString)
                            Else
                                ListOfCompanyDatabases_v.Add(dr("name").ToString)
                            End If
                        End If
                    End If
                Loop
            End If
            End Using
            IsCompanyDatabasesPresentIsServer = ListOfCompanyDatabases_v.Count > 0
        End Function
        ''' <summary>
        ''' Expects a name that starts with the catalog and is at least three characters longer;
        ''' returns the three characters after the catalog when they are numeric, otherwise "".
        ''' </summary>
        Public Shared Function ExtractCodeFromCompanyDatabases(companyDbName As String) As String
            ExtractCodeFromCompanyDatabases = ""
            If companyDbName.Length > 0 Then
                Dim BusDbNm As String = BusinessData.Master.DataCatalog.ToString
                If IsNumeric(companyDbName.Substring(BusDbNm.Length, 3)) Then
                    ExtractCodeFromCompanyDatabases = companyDbName.Substring(BusDbNm.Length, 3).ToString
                End If
            End If
        End Function

    End Class
    ''' <summary>
    ''' Read-only queries about open companies, registered companies, codes and data files, checked
    ''' against the system database's company table.
    ''' </summary>
    Public NotInheritable Class Status
        Public Shared ReadOnly Property IsAnyCoOPENED As Boolean
            Get
                ' Both open and closed state come from Master.EmptyCo, so IsAnyCoOPENED and
                ' IsAllCoCLOSED are always opposites.
                Return Not Master.EmptyCo
            End Get
        End Property

        Public Shared ReadOnly Property IsAllCoCLOSED As Boolean
            Get
                Return Master.EmptyCo
            End Get
        End Property

        Private Shared isAnyCompanyPresent_v As Boolean ' asked once and hold the value till program exits.
        Public Shared ReadOnly Property IsAnyCompanyPresent As Boolean
            Get
                ' Only a True result is cached; while no company exists, each read queries the
                ' table again.
                If Not isAnyCompanyPresent_v Then
                    isAnyCompanyPresent_v = chkAnyCompanyPresent()
                End If
                Return isAnyCompanyPresent_v
            End Get
        End Property


        Private Shared Function chkAnyCompanyPresent() As Boolean
            Dim bFound As Boolean = False
            Dim sql As String = ""
            sql = "SELECT count(" + Master.IdField + ") FROM " + HisabSys.SystemData.Master.CompanyData.TableName
            ' The count runs only when the company table is valid; MySQL has no branch, so it
            ' reports False there.
            If HisabSys.SystemData.Master.IsValidCompanyTable And Not IsEmpty(sql) Then
                Select Case HisabSys.SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        bFound = (oMDB.Run.Scalar(sql, HisabSys.SystemData.Master.CompanyData.ConnString) > 0I)
                    Case eDataBaseTyp.SQLServer
                        bFound = (oSQL.Run.Scalar(sql, HisabSys.SystemData.Master.CompanyData.ConnString) > 0I)
                    Case eDataBaseTyp.MySQL
                End Select
            End If
            Return bFound
        End Function
        ''' <summary>
        ''' Queried on each read with no caching; for MDB it runs a COUNT query, and for SQL Server
        ''' and MySQL it calls RecCountTotal with the master or login connection.
        ''' </summary>
        Public Shared ReadOnly Property CompanyCount As Integer
            Get
                Dim value As Integer
                Dim sql As String = "SELECT COUNT(" + Master.IdField + ")  FROM " + HisabSys.SystemData.Master.CompanyData.TableName
                Select Case HisabSys.SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        value = oMDB.Run.Scalar(sql, HisabSys.SystemData.Master.CompanyData.ConnString)
                    Case eDataBaseTyp.SQLServer
                        value = oSQL.RecCountTotal(HisabSys.SystemData.Master.CompanyData.TableName, eConnString.MasterOrLogin)
                    Case eDataBaseTyp.MySQL
                        value = oMySQL.RecCountTotal(HisabSys.SystemData.Master.CompanyData.TableName, eConnString.MasterOrLogin)
                End Select
                Return value
            End Get
        End Property
        Public Shared ReadOnly Property IsSingleCompanyPresent As Boolean
            Get
                Return (CompanyCount = 1I)
            End Get
        End Property
        ''' <summary>
        ''' Runs the count query first and returns the lowest co_code only when exactly one company
        ''' exists; zero or several companies give "".
        ''' </summary>
        Public Shared Function GetSingleCompanyCode() As String
            If IsSingleCompanyPresent Then
                Dim sql As String = ""
                sql = "SELECT TOP 1 co_code FROM " + HisabSys.SystemData.Master.CompanyData.TableName + " ORDER BY co_code"
                Select Case HisabSys.SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        Return oMDB.Run.Scalar(sql, HisabSys.SystemData.Master.CompanyData.ConnString)
                    Case eDataBaseTyp.SQLServer  'Select Master for SQL SERVER.
                        Return oSQL.Run.Scalar(sql, eConnString.MasterOrLogin)
                    Case eDataBaseTyp.MySQL
                        Return oMySQL.Run.Scalar(sql, eConnString.MasterOrLogin)
                End Select
            End If
            Return ""
        End Function

        ''' <summary>
        ''' Returns True only when the code is in the company table; for MySQL no lookup runs, so
        ''' the result is False and the not-present message follows.
        ''' </summary>
        Public Shared Function chkCoCodePresent(cCODE As String, bShowMsg As Boolean) As Boolean ' cCODE = Co.Co_code
            chkCoCodePresent = False
            Dim errMsg As String = ""
            If IsEmpty(cCODE) Then
                errMsg = "You have supplied a blank code !"
            Else 'Check code in register
                Select Case HisabSys.SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        chkCoCodePresent = MyLib.DataManage.IsFieldValuePresent(cCODE, Master.IdField, HisabSys.SystemData.Master.CompanyData.TableName, HisabSys.SystemData.Master.CompanyData.ConnString)
                    Case eDataBaseTyp.SQLServer
                        chkCoCodePresent = MyLib.DataManage.IsFieldValuePresent(cCODE, Master.IdField, HisabSys.SystemData.Master.CompanyData.TableName, oSQL.MasterConnString, eDataBaseTyp.SQLServer)
                    Case eDataBaseTyp.MySQL
                End Select
            End If
            ' A blank code keeps its own message; any other code that is not found gets the
            ' not-in-register message.
            If chkCoCodePresent Then
            ElseIf errMsg.Length = 0I Then
                errMsg = "Your have supplied code not present in the company register."
            End If
            If errMsg.Length > 0I And bShowMsg Then
                ' Font size and colour are set on the shared message helper before showing the
                ' message, so they apply to this dialog.
                MyLib.Msg.FontSize = 12
                MyLib.Msg.FontColor = Color.Red
                MyLib.Msg.Show(errMsg, "Company Code: [" & cCODE & "]", MyLib.Msg.eMsgBtns.OK, MyLib.Msg.eMsgIcon.Exclamation)
            End If
        End Function

        ''' <summary>
        ''' Convenience overload that always shows the error message.
        ''' </summary>
        Public Shared Function chkCoCodePresent(cCODE As String) As Boolean 'SYSTEM DATABASE --- Tbl:comp
            Return chkCoCodePresent(cCODE, True)
        End Function

        ''' <summary>
        ''' Checks that the company's business data exists: for MDB a file in the code's folder
        ''' under the data root, for SQL Server and MySQL a database named by
        ''' Server.GetDatabaseNameByCode.
        ''' </summary>
        Public Shared Function chkCoDataFilePresent(cCODE As String) As Boolean ' cCODE = Co.Co_code
            chkCoDataFilePresent = False
            If cCODE.Length > 0I Then
                If (BusinessData.Master.DataBaseType = eDataBaseTyp.MDB) Then
                    ' The path is MyServer, then the data root with a trailing backslash, then the
                    ' code folder, then the business data file name.
                    chkCoDataFilePresent = File.Exists(HisabSys.SystemData.Master.MyServer + MyLib.AddBs(HisabSys.SystemData.Master.FolderRootData) + cCODE + "\" + BusinessData.Master.DataFile)
                Else 'SERVER OR MySQL
                    Dim db As String = ""
                    db = Server.GetDatabaseNameByCode(cCODE)
                    Select Case BusinessData.Master.DataBaseType
                        Case eDataBaseTyp.SQLServer
                            chkCoDataFilePresent = oSQL.IsDatabaseExist5(db)
                        Case eDataBaseTyp.MySQL
                            Dim connstring As String = ""
                            ' MySQL checks by building a connection string for that database with
                            ' the business user id and data-file password.
                            connstring = oMySQL.mkConnString(db, BusinessData.Master.UserId, BusinessData.Master.DataFilePwd)
                            chkCoDataFilePresent = oMySQL.IsDatabaseExist(connstring)
                    End Select
                End If
            End If
            ' The not-present message is shown whenever the result is False, including for an
            ' empty code, and its wording differs only between MDB and server types.
            If Not chkCoDataFilePresent Then
                If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                    MyLib.Msg.Show("Company's data file is not present.", "Company Code: [" & cCODE & "]", MyLib.Msg.eMsgBtns.OK, MyLib.Msg.eMsgIcon.Exclamation)
                Else
                    MyLib.Msg.Show("Company's server data file is not present.", "Company Code: [" & cCODE & "]", MyLib.Msg.eMsgBtns.OK, MyLib.Msg.eMsgIcon.Exclamation)
                End If
            End If
        End Function
    End Class ' #End Class
End Namespace 'SystemData.Comp.#End NameSpace

Namespace HisabSys.SystemData
    ''' <summary>
    ''' Startup switches. The guarded setters require the Master.z_code value and then run the
    ''' matching flow at once, such as the login prompt or the company open dialog.
    ''' </summary>
    Public Class Options
        Private Shared SupportLogin_v As Boolean = False
        <DefaultValue(False)> Public Shared ReadOnly Property SupportLogin As Boolean
            Get
                Return SupportLogin_v
            End Get
        End Property
        ''' <summary>
        ''' Friend and guarded: a wrong security string leaves both the value and the login flow
        ''' untouched.
        ''' </summary>
        Friend Shared WriteOnly Property SupportLogin(security As String) As Boolean
            Set(value As Boolean)
                If Master.z_code = security Then
                    SupportLogin_v = value
                    OnSupportLoginChanged()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Runs only on a client install marked by Client.txt in the home folder, and only until
        ''' the app-server file exists; it asks for the server, then, if tcpip.txt is missing, for
        ''' the SQL Server TCP/IP address.
        ''' </summary>
        Private Shared Sub ConfigForClients()

            Dim ReservedPathFile As String = "Client.txt"
            If System.IO.File.Exists(Master.HisabHome + ReservedPathFile) Then
                If System.IO.File.Exists(Master.HisabHome + Master.app_server_TxtNm) Then

                Else
                    Dim frm As New frmAppServer
                    frm.ShowDialog()
                    frm.Dispose()
                    ' Called after the dialog closes so that Master picks up the app-server file
                    ' the form may have written.
                    Master.OnAppServerTxtNm()
                    frm = Nothing

                    Dim strFile As String = "tcpip.txt"
                    strFile = Master.HisabHome + strFile
                    If System.IO.File.Exists(strFile) = False Then
                        Dim strTcpIp As String = ""
                        strTcpIp = InputBox("e.g. 192.168.0.100,1433", "TCP/IP Address for SQL Server", "192.168.0.100,1433")
                        ' An empty or cancelled InputBox writes nothing, so the prompt appears
                        ' again on the next start.
                        If strTcpIp.Length > 0 Then
                            If System.IO.File.Exists(strFile) = False Then
                                ' The created file is closed at once so that WriteAllText can open
                                ' it; False overwrites instead of appending.
                                Dim FileStream As FileStream = System.IO.File.Create(strFile)
                                FileStream.Close()
                            End If
                            If System.IO.File.Exists(strFile) Then
                                My.Computer.FileSystem.WriteAllText(strFile, strTcpIp, False)
                            End If
                            ' Reloads the address from the file just written, so the connection
                            ' can use it in this session.
                            Master.GetTcpIpFromTxtFile()
                        End If
                    End If
                End If ' if app_server() file present
            End If ' if Client.txt file present
        End Sub
        ''' <summary>
        ''' With login support on, shows the login form if the user table is valid, otherwise a stop
        ''' message; with it off, marks the login valid at once so no prompt appears.
        ''' </summary>
        Private Shared Sub OnSupportLoginChanged()
            If SupportLogin Then
                If Master.IsServerUsr = False Then
                    If Master.IsValidUserTableMDB Then
                        User.Login.Show("")
                    Else
                        Dim msg As String = "Invalid System Login file." + vbNewLine + "Check the location:" + vbNewLine + Master.SysPath
                        ' Development mode adds the user database file name to the message to help
                        ' locate the file.
                        If Master.IsDelopingMode Then
                            msg += vbNewLine + vbNewLine + Master.UserData.DbFileName
                        End If
                        MyLib.Msg.Show(msg, "INVALID LOGIN FILE", MyLib.Msg.eMsgBtns.OK, MyLib.Msg.eMsgIcon.StopIcon)
                    End If
                Else 'Server user
                    If Master.z_user Then
                        If Master.IsRunFromAppFolder Then

                        Else
                        End If
                    End If
                    Select Case Master.SystemDatabaseType
                        Case eDataBaseTyp.SQLServer
                            ' For SQL Server, client setup runs before the user-table check,
                            ' because the table lives on the server that the client files point
                            ' to.
                            ConfigForClients()
                            If Master.IsValidUserTableSQLServer Then
                                User.Login.Show("")
                            Else
                                MyLib.Msg.Show("Invalid System Login file.", "INVALID LOGIN FILE", MyLib.Msg.eMsgBtns.OK, MyLib.Msg.eMsgIcon.StopIcon)
                            End If
                        Case eDataBaseTyp.MySQL
                    End Select
                End If
            Else
                ' Passing z_code lets User.Master accept the call that marks the login valid.
                HisabSys.SystemData.User.Master.SetValidLogin(Master.z_code, True)
            End If
        End Sub

        Private Shared SupportCompanyOpen_v As Boolean = False
        <DefaultValue(False)> Public Shared ReadOnly Property SupportCompanyOpen As Boolean
            Get
                Return SupportCompanyOpen_v
            End Get
        End Property
        ''' <summary>
        ''' Guarded like SupportLogin; setting it opens the company dialog or the power-user form at
        ''' once.
        ''' </summary>
        Friend Shared WriteOnly Property SupportCompanyOpen(security As String) As Boolean
            Set(value As Boolean)
                If Master.z_code = security Then
                    SupportCompanyOpen_v = value
                    OnSupportCompanyOpenChanged()
                End If
            End Set
        End Property
        ''' <summary>
        ''' What runs depends on the user type, not on the value being set: power users get their
        ''' form, and everyone else gets the company open-or-create dialog.
        ''' </summary>
        Private Shared Sub OnSupportCompanyOpenChanged()
            If SupportCompanyOpen Then
            Else
            End If
            If HisabSys.SystemData.User.Master.IsPowerUser Then
                PowerUsersFORM()
            Else
                If Master.IsServerUsr Then
                    If Master.z_user Then
                        If Master.IsRunFromAppFolder Then
                        Else
                        End If
                    End If

                    Company.Dialogs.CoOpenOrCreate("")
                    Select Case Master.SystemDatabaseType
                        Case eDataBaseTyp.MDB
                            'Nothing to do. not server mode.
                        Case eDataBaseTyp.SQLServer
                        Case Else
                    End Select

                Else
                    Company.Dialogs.CoOpenOrCreate("")
                End If
            End If
        End Sub
        ''' <summary>
        ''' Shows the power-user form as a modal dialog titled with the product name, listed in the
        ''' taskbar, and disposes it when it closes.
        ''' </summary>
        Private Shared Sub PowerUsersFORM()
            Dim frm As New frmPowerUser
            frm.Text = Master.ProductName
            frm.HisabForm.ShowInTaskbar = True
            ' Processes pending keystrokes before the modal form opens.
            SendKeys.Flush()
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        End Sub

        Private Shared RemoveInvalidCompaniesFromList_v As Boolean = False
        <DefaultValue(False)> Public Shared Property RemoveInvalidCompaniesFromList() As Boolean
            Get
                Return RemoveInvalidCompaniesFromList_v
            End Get
            Set(value As Boolean)
                RemoveInvalidCompaniesFromList_v = value
            End Set
        End Property
        ''' <summary>
        ''' Mirrors MainForm's wallpaper setting and stores nothing here; BackColorsOn does the same
        ''' for wall colours.
        ''' </summary>
        Public Shared ReadOnly Property WallpaperOn As Boolean
            Get
                WallpaperOn = MainForm.WallpaperOn
            End Get
        End Property
        Public Shared ReadOnly Property BackColorsOn As Boolean
            Get
                BackColorsOn = MainForm.WallColorsOn
            End Get
        End Property

        'Define in startup module: A startup option for closing dbox when we launch program
        Private Shared SupprotCloseDialog_v As Boolean = True
        <DefaultValue(True)> Public Shared ReadOnly Property SupprotCloseDialog As Boolean
            Get
                Return SupprotCloseDialog_v
            End Get
        End Property
        ''' <summary>
        ''' Friend and without a security check, unlike the other setters, and it starts no flow.
        ''' </summary>
        Friend Shared WriteOnly Property SupprotCloseDialogSet As Boolean
            Set(value As Boolean)
                SupprotCloseDialog_v = value
            End Set
        End Property

    End Class


End Namespace
