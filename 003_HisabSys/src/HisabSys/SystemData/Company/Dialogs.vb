' Runs the company open, create, edit and remove dialogs and keeps a shared open status that
' decides whether a chosen company becomes current. Co_Open first deletes or reports company rows
' whose data is missing. For SQL Server it may also rebuild the data catalog from a backup file.
' It then shows frmOPENCO and returns the chosen code. CompanyOpen, CompanyOpenIntelligence,
' CompanyOpenSkipDialog and CoOpenOrCreate set CompanyOpenStatus_v before calling
' AfterSelectAnyCompany. That order matters because the after-select step reads the status and
' refuses to switch company unless it is NewCreated or OpenWithSuccess.
Option Explicit On

Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports HisabSys.oLIB.FORMS.CTL
Imports HisabSys.oLIB.Types_and_Constants
Imports HisabSys.oLIB.ADOX

Namespace HisabSys.SystemData.Company
Public NotInheritable Class Dialogs

    ''' <summary>
    ''' Reads every company code over OLE DB and acts on each non-empty code whose data file check
    ''' fails. When the option allows, the row is deleted; otherwise the code is collected for a
    ''' manual-removal message. A failure on one row is shown and the loop moves on to the next
    ''' code.
    ''' </summary>
    Private Shared Sub RemoveAll_InvalidCOs()

        Dim sCoCode As String = ""
        ' There is no WHERE clause, so every row is read and whether it is invalid is decided per
        ' row in code.
        Dim cSQL As String _
        = "SELECT " & Master.IdField & " FROM " & SystemData.Master.CompanyData.TableName
        Dim sMsg As String = ""
        Dim nCnt As Integer = 0
        Dim cMDBAppConnString As String = ""
        cMDBAppConnString = SystemData.Master.CompanyData.ConnString

        Using oConn As New OleDbConnection(cMDBAppConnString)
            With New OleDbCommand(cSQL, oConn)
                Dim rsDr As OleDb.OleDbDataReader
                .Connection.Open()
                rsDr = .ExecuteReader()
                If rsDr.HasRows Then
                    While rsDr.Read
                        ' The code is trimmed so a padded value still matches its data file and so
                        ' a blank value is caught by the length check below.
                        sCoCode = rsDr(Master.IdField).ToString.Trim()
                        If Not Status.chkCoDataFilePresent(sCoCode) Then
                            ' Blank codes are skipped even when the file check fails, so no delete
                            ' ever runs with an empty key.
                            If sCoCode.Length > 0 Then
                                Try
                                    If Options.RemoveInvalidCompaniesFromList Then
                                        ' The filter is built as IdField = code, with the code
                                        ' quoted through oLIB.Strings.ToSave, and the delete runs
                                        ' through DataMaster.oMDB on the company connection
                                        ' string.
                                        Call DataMaster.oMDB.Run.DeleteCommand(SystemData.Master.CompanyData.TableName, Master.IdField & "=" & oLIB.Strings.ToSave(sCoCode), SystemData.Master.CompanyData.ConnString)
                                        Call HisabStatusBar.SetMsgText("Remove successfully invalid companies", False)
                                    Else
                                        nCnt += 1
                                        ' The first code brings the heading line and each later
                                        ' code starts on a new line. For example, codes A01 and
                                        ' B02 produce the heading, then "A01", then "B02".
                                        sMsg &= IIf(sMsg.Length > 0, vbCrLf, "Please, removes the invalid company row manually:" & vbCrLf) & sCoCode
                                        If SystemData.Master.z_user Then
                                        End If
                                    End If
                                Catch ex As System.Exception
                                    ' The exception text is added only when
                                    ' SystemData.Master.z_user is set. Catching here keeps the
                                    ' reader loop going for the remaining codes.
                                    MsgBox("Remove invalid company from list is failed" & Space(25) & Chr(13) &
                                            IIf(SystemData.Master.z_user, ex.Message, ""),
                                            MsgBoxStyle.Critical, SystemData.Master.ProductName & " : Remove invalid company from list")
                                Finally
                                End Try
                            End If

                        End If
                    End While
                End If
                ' The reader is closed before the connection, and the enclosing Using still
                ' disposes the connection if an exception escapes.
                rsDr.Close()
                .Connection.Close()
            End With
        End Using

        ' The message appears only in manual-removal mode, when at least one code was collected
        ' and z_user is set.
        If sMsg.Length > 0 Then
            If SystemData.Master.z_user Then
                MessageBox.Show(sMsg, "Invalid Company")
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the SQL Server form of the cleanup. The WHERE clause keeps only rows whose co_code,
    ''' prefixed with 'hisab', is not a database name on the server. For example, code A01 is kept
    ''' when no database hisabA01 exists. Each kept row must then also fail chkCoDataFilePresent
    ''' before it is removed or reported.
    ''' </summary>
    Private Shared Sub RemoveAll_InvalidCOs_SQL()

        Dim sCoCode As String = ""
        Dim cSQL As String _
        = "SELECT " & Master.IdField & " FROM " & SystemData.Master.CompanyData.TableName &
            " WHERE 'hisab'+co_code NOT IN (SELECT name FROM sys.databases) "

        Dim sMsg As String = ""
        Dim nCnt As Integer = 0
        Dim cSQLAppConnString As String = ""
        ' sys.databases is queried over the master connection string, while the delete below uses
        ' the company connection string.
        cSQLAppConnString = DataMaster.oSQL.MasterConnString

        Using oConn As New SqlClient.SqlConnection(cSQLAppConnString)
            With New SqlClient.SqlCommand(cSQL, oConn)
                Dim rsDr As SqlDataReader
                .Connection.Open()
                rsDr = .ExecuteReader()
                If rsDr.HasRows Then
                    While rsDr.Read
                        sCoCode = rsDr(Master.IdField).ToString.Trim()
                        ' A row is acted on only when both the SQL filter and this file check
                        ' report it missing.
                        If Not Status.chkCoDataFilePresent(sCoCode) Then
                            If sCoCode.Length > 0 Then
                                Try
                                    If Options.RemoveInvalidCompaniesFromList Then
                                        ' The delete is built the same way as in the OLE DB
                                        ' version but runs through DataMaster.oSQL.
                                        Call DataMaster.oSQL.Run.DeleteCommand(SystemData.Master.CompanyData.TableName, Master.IdField & "=" & oLIB.Strings.ToSave(sCoCode), SystemData.Master.CompanyData.ConnString)
                                        Call HisabStatusBar.SetMsgText("Remove successfully invalid companies", False)
                                    Else
                                        nCnt += 1
                                        sMsg &= IIf(sMsg.Length > 0, vbCrLf, "Please, removes the invalid company row manually:" & vbCrLf) & sCoCode
                                        If SystemData.Master.z_user Then
                                        End If
                                    End If

                                Catch ex As System.Exception
                                    MsgBox("Remove invalid company from list is failed" & Space(25) & Chr(13) &
                                            IIf(SystemData.Master.z_user, ex.Message, ""),
                                            MsgBoxStyle.Critical, SystemData.Master.ProductName & " : Remove invalid company from list")
                                Finally
                                End Try
                            End If

                        End If
                    End While
                End If
                rsDr.Close()
                .Connection.Close()
            End With
        End Using

        If sMsg.Length > 0 Then
            If SystemData.Master.z_user Then
                MessageBox.Show(sMsg, "Invalid Company")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Callers outside the class can read this status but can change it only through
    ''' SetCompanyOpenStatus.
    ''' </summary>
    Friend Shared ReadOnly Property CompanyOpenStatus() As eCoOpenSTATUS
        Get
            Return CompanyOpenStatus_v
        End Get
    End Property
    ''' <summary>
    ''' This backing field is written by every open and create path here and read by both
    ''' AfterSelectAnyCompany_* methods to decide the outcome.
    ''' </summary>
    Private Shared CompanyOpenStatus_v As eCoOpenSTATUS
    ''' <summary>
    ''' The new status is applied only when security equals SystemData.Master.z_code; any other
    ''' value is ignored without a message.
    ''' </summary>
    Friend Shared Sub SetCompanyOpenStatus(ByVal security As String, ByVal coOpenStat As eCoOpenSTATUS)
        If security = SystemData.Master.z_code Then
            CompanyOpenStatus_v = coOpenStat
        End If
    End Sub

    ''' <summary>
    ''' This overload passes z_code itself, so the check in the main overload always passes.
    ''' </summary>
    Friend Shared Sub SetCompanyOpenStatus(ByVal coOpenStat As eCoOpenSTATUS)
        SetCompanyOpenStatus(SystemData.Master.z_code, coOpenStat)
    End Sub
    ''' <summary>
    ''' Cleanup, an optional catalog upgrade and a backup-file check all run before the dialog. Any
    ''' of these can end the method early with an empty string, which every caller treats as no
    ''' company chosen.
    ''' </summary>
    Friend Shared Function Co_Open() As String
        'Return the co_code of selected one from companies list opened.

        Select Case SystemData.Master.SystemDatabaseType
            ' The cleanup routine is picked by the system database type, and MySQL gets no
            ' cleanup.
            Case eDataBaseTyp.MDB
                Call RemoveAll_InvalidCOs()
            Case eDataBaseTyp.SQLServer
                Call RemoveAll_InvalidCOs_SQL()
            Case eDataBaseTyp.MySQL
        End Select
        ' The upgrade is tried only when the catalog is not already marked updated and
        ' SystemData.Master.TcpIpFileExist is false. If the catalog is not in multi-user mode,
        ' only a warning is shown. Otherwise, when the backup file exists,
        ' UpdateDataCatalogFromBak(900) runs, and isCatalogUpdated(True) records success so later
        ' calls skip the upgrade.
        If SystemData.Master.SystemDatabaseType = eDataBaseTyp.SQLServer Then
            If Not DataMaster.oSQL.DDL.MetaData.BakFileInfo.isCatalogUpdated(False) Then
                If Not SystemData.Master.TcpIpFileExist Then
                    If Not DataMaster.oSQL.DDL.MetaData.IsDbMultiUser(BusinessData.Master.DataCatalog) Then
                        oLIB.Msg.FontColor = Drawing.Color.Red
                        ZENVAREX.Dialogs.Msg.Show("Wanring! Data structure modification of the Catalog '" & BusinessData.Master.DataCatalog & "' is suspended." & vbCrLf & "It is not in MULTI-USER mode. Change it first accordingly." & vbCrLf & vbCrLf & "Else, business data structure may invalid and inconsistent!", "CATALOG UPGRADE [Before Company Open]", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                    Else
                        If DataMaster.oSQL.DDL.MetaData.BakFileInfo.IsExist Then
                            If DataMaster.oSQL.DDL.UpdateDataCatalogFromBak(900) Then
                                DataMaster.oSQL.DDL.MetaData.BakFileInfo.isCatalogUpdated(True)
                            End If
                        Else
                            ZENVAREX.Dialogs.MsgSplash.Show("Missing " & DataMaster.oSQL.DDL.MetaData.BakFileInfo.Name, New Size(250, 50), 1, "")
                        End If
                    End If
                End If
            End If
        End If

        Dim sCOCODE As String = ""
        Dim nBTN As Short = 0
        ' This gate uses BusinessData.Master.DataBaseType, not the system type used above. A
        ' missing backup file returns "" before the dialog is built.
        If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
            If Not DataMaster.oSQL.DDL.MetaData.BakFileInfo.IsExist Then
                oLIB.Msg.FontColor = Drawing.Color.Red
                ZENVAREX.Dialogs.Msg.Show("Wanring! Does not exists the file '" & DataMaster.oSQL.DDL.MetaData.BakFileInfo.Name &
                                     "' " & vbCrLf & vbCrLf &
                                     "at the location " & vbCrLf & vbCrLf &
                                     DataMaster.oSQL.DDL.MetaData.BakFileInfo.Path,
                               "[Company Creation]", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                Return sCOCODE
            End If
        End If

        With New frmOPENCO

            ' Pending Windows messages are processed before the modal dialog opens.
            SendKeys.Flush()
            ' When the main MDI window is not shown, the dialog is put in the taskbar so the user
            ' can still reach it.
            If Not SystemData.Master.IsMdiParentSHOWN Then
                .HisabForm.ShowInTaskbar = True
            End If
            .ShowDialog()

            ' The code and the button number are copied out before Dispose releases the form.
            sCOCODE = .curCoCODE
            nBTN = .nBtnClicked
            .Dispose()
        End With


        ' Button number 2 discards whatever code the form holds, so the caller gets "".
        If nBTN = 2 Then
            sCOCODE = ""
        Else
        End If

        Return sCOCODE
    End Function

    'Open the Company
    Public Shared Sub CompanyOpen()
        Dim sCoCode As String = ""
        sCoCode = Co_Open()
        If sCoCode.Length > 0 Then
            ' The status must be set before AfterSelectAnyCompany runs, because that method reads
            ' it and would otherwise report the open as failed.
            CompanyOpenStatus_v = eCoOpenSTATUS.OpenWithSuccess
            AfterSelectAnyCompany(sCoCode)
        End If
    End Sub

    ''' <summary>
    ''' Opens a known code without the dialog. It checks, in order, that the code is present, that
    ''' the password dialog matches, that the data file exists and that the period is valid. A
    ''' failure after the first check leaves the status unchanged and shows nothing from this
    ''' method.
    ''' </summary>
    Friend Shared Sub CompanyOpenSkipDialog(ByVal cCODE As String)

        If IsEmpty(cCODE) Then
            Exit Sub
        End If

        ' Only an unknown code sets UnableToOpen and shows the invalid-company message.
        If Status.chkCoCodePresent(cCODE, True) Then
            If Pwd.IsMatchedDialog(cCODE, "") Then
                If Status.chkCoDataFilePresent(cCODE) Then
                    If Period.chkPeriodValidity(cCODE) Then
                        CompanyOpenStatus_v = eCoOpenSTATUS.OpenWithSuccess
                        AfterSelectAnyCompany(cCODE)
                    End If
                End If
            End If
        Else
            CompanyOpenStatus_v = eCoOpenSTATUS.UnableToOpen
            oLIB.Msg.Show("Not a valid company you select.", "Company Code: [" & cCODE & "]", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
        End If
    End Sub

    'Open the Company
    Public Shared Sub CompanyOpenIntelligence()
        '----------------------------------------------------------------------------------
        'Description: 
        '1. If more than one company , call the company open routine
        '2. If only 1 company complete the action of company open routine
        '----------------------------------------------------------------------------------
        If Options.SupportCompanyOpen Then
            ' Any positive company count, including one, goes through Co_Open and its dialog.
            If Master.CoCount > 0 Then
                Dim sCoCode As String = ""
                sCoCode = Co_Open()
                If sCoCode.Length > 0 Then
                    CompanyOpenStatus_v = eCoOpenSTATUS.OpenWithSuccess
                    AfterSelectAnyCompany(sCoCode)
                End If
            Else
                MessageBox.Show("No company present to open", "COMPANY OPEN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("CompanyOpen is not supported", "COMPANY OPEN", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Returns the new company code, or "" when creation is blocked, cancelled or unsuccessful.
    ''' </summary>
    Public Shared Function Create_CO() As String
        Dim sCOCODE As String = ""
        ' On SQL Server, when SystemData.Master.TcpIpFileExist is true, creation is refused with a
        ' message and "" is returned.
        If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
            If SystemData.Master.TcpIpFileExist Then
                oLIB.Msg.FontColor = Drawing.Color.Red
                oLIB.Msg.FontSize = 12
                oLIB.Msg.Show("Please create new company from" & vbCrLf & "Server location of the Application.", SystemData.Master.ProductName, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Return sCOCODE
            End If
        End If

        ' A LAN session is also refused. A user who is not a system user gets "" with no message.
        If SystemData.Master.IsInLan Then
            oLIB.Msg.FontColor = Drawing.Color.Red
            oLIB.Msg.FontSize = 12
            oLIB.Msg.Show("Please create new company from" & vbCrLf & "Server location of the Application.", SystemData.Master.ProductName, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)

        Else
            If SystemData.User.Role.IsSysUSR Then


                ' SQL Server creation needs the backup file, the same requirement Co_Open checks.
                If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
                    If Not DataMaster.oSQL.DDL.MetaData.BakFileInfo.IsExist Then
                        oLIB.Msg.FontColor = Drawing.Color.Red
                        ZENVAREX.Dialogs.Msg.Show("Wanring! Does not exists the file '" & DataMaster.oSQL.DDL.MetaData.BakFileInfo.Name &
                                             "' " & vbCrLf & vbCrLf &
                                             "at the location " & vbCrLf & vbCrLf &
                                             DataMaster.oSQL.DDL.MetaData.BakFileInfo.Path,
                                       "[Company Creation]", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        Return ""
                    End If
                End If

                With New frmCREATECO

                    SendKeys.Flush()
                    If Not SystemData.Master.IsMdiParentSHOWN Then
                        .HisabForm.ShowInTaskbar = True
                    End If
                    .ShowDialog()
                    ' A code is returned only when the dialog closed with OK and
                    ' IsLastCreateSucess is true. OnAfterCreateCompany fires only when the new
                    ' code is already the current one.
                    If .DialogResult = Windows.Forms.DialogResult.OK Then
                        If .IsLastCreateSucess Then
                            sCOCODE = .NewCoCode
                            If Master.CurCode = .NewCoCode Then
                                Call SystemEvents.OnAfterCreateCompany()
                            End If
                        End If
                    End If

                    .Dispose()

                End With
            End If
        End If

        Return sCOCODE
    End Function

    ''' <summary>
    ''' Returns False for an empty code. For MDB, the data-file check replaces the code-presence
    ''' result instead of being combined with it. The period check then runs only if that result is
    ''' True.
    ''' </summary>
    Private Shared Function OnBeforeCompanyOpen(ByVal cCODE As String) As Boolean
        'Decide Whether Company Open may be done or not

        OnBeforeCompanyOpen = False
        If IsEmpty(cCODE) Then
            'No Action is requried
        Else
            Dim bContinue As Boolean = False

            bContinue = Status.chkCoCodePresent(cCODE)
            If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                bContinue = Status.chkCoDataFilePresent(cCODE)
            End If
            If bContinue Then
                bContinue = Period.chkPeriodValidity(cCODE)
            End If
            OnBeforeCompanyOpen = bContinue
        End If
    End Function

    ''' <summary>
    ''' Picks one action, then runs it. With an empty code and companies present: support off gives
    ''' NoOperation, a single code from GetSingleCompanyCode opens without the dialog, and "" shows
    ''' the open dialog. With no companies, either kind of code leads to the create dialog. A
    ''' non-empty code with companies present opens without the dialog.
    ''' </summary>
    Friend Shared Sub CoOpenOrCreate(ByVal cCODE As String)
        'If No Company Opened and cCODE was Empty then 
        'if No Company was present then Open Company Create Dialog
        '   Else Open COMPANY Open Dialog

        'If No Company Opended when opening cCode then call on company open Dialog

        '------------------------ START CHECK FOR DIALOG CALLING ------------------------
        Dim eAction As eOperation = eOperation.NoOperation
        If cCODE.Length <= 0 Then

            If Status.IsAnyCompanyPresent Then
                If Options.SupportCompanyOpen Then
                    cCODE = Status.GetSingleCompanyCode
                    If cCODE.Length > 0 Then
                        eAction = eOperation.OpenCoNoDialog
                    Else
                        eAction = eOperation.OpenCoDialog
                    End If
                End If
            Else
                eAction = eOperation.CreateCoDialog
            End If
        Else
            If Status.IsAnyCompanyPresent Then
                eAction = eOperation.OpenCoNoDialog
            Else
                eAction = eOperation.CreateCoDialog
            End If

        End If
        '------------------------ END CHECK FOR DIALOG CALLING ------------------------

        '------------------------ START EXECUTION THE DIALOG ------------------------
        Select Case eAction
            Case eOperation.NoOperation
                'Can not be done due to no company present
            Case eOperation.CreateCoDialog
                ' Only system users may create. The returned code is checked again with
                ' chkCoCodePresent before the status becomes NewCreated, and every other outcome
                ' sets UnableToCreate.
                If SystemData.User.Role.IsSysUSR Then
                    Dim sCoCode As String = ""

                    sCoCode = Create_CO()
                    cCODE = sCoCode
                    'Opens the COMPANY Creation dialog
                    If sCoCode.Length > 0 Then
                        If Status.chkCoCodePresent(cCODE) Then
                            cCODE = sCoCode
                            CompanyOpenStatus_v = eCoOpenSTATUS.NewCreated
                            AfterSelectAnyCompany(cCODE)
                        Else
                            CompanyOpenStatus_v = eCoOpenSTATUS.UnableToCreate
                        End If
                    Else
                        CompanyOpenStatus_v = eCoOpenSTATUS.UnableToCreate
                    End If
                Else
                    CompanyOpenStatus_v = eCoOpenSTATUS.UnableToCreate
                End If
            Case eOperation.OpenCoDialog
                'Perform the company open functionalilty
                cCODE = Co_Open()
                If cCODE.Length > 0 Then
                    CompanyOpenStatus_v = eCoOpenSTATUS.OpenWithSuccess
                    AfterSelectAnyCompany(cCODE)
                End If
            Case eOperation.OpenCoNoDialog
                'Perform the company open without the functionalilty
                CompanyOpenSkipDialog(cCODE)
            Case Else
        End Select
        '------------------------ END EXECUTION THE DIALOG ------------------------

    End Sub

    ''' <summary>
    ''' Dispatches on the system database type, and for MySQL nothing is made current.
    ''' </summary>
    Public Shared Sub AfterSelectAnyCompany(ByVal cCODE As String)
        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                AfterSelectAnyCompany_MDB(cCODE)
            Case eDataBaseTyp.SQLServer
                AfterSelectAnyCompany_SqlServer(cCODE)
            Case eDataBaseTyp.MySQL
        End Select

    End Sub
    ''' <summary>
    ''' Makes cCODE current only when the status is NewCreated or OpenWithSuccess. It then turns the
    ''' status into OpenWithSuccess or Reopen and posts the matching status-bar text.
    ''' </summary>
    Private Shared Sub AfterSelectAnyCompany_MDB(ByVal cCODE As String)
        Dim bCoCHANGED As Boolean = False

        If CompanyOpenStatus = eCoOpenSTATUS.NewCreated OrElse
            CompanyOpenStatus = eCoOpenSTATUS.OpenWithSuccess Then

            ' Changed means no company was current, or a different one was. For example, with A01
            ' current, selecting A01 gives False, so the status becomes Reopen, while selecting
            ' B02 gives True.
            bCoCHANGED = ((Master.EmptyCo) Or (Not Master.EmptyCo And cCODE <> Master.CurCode))

            ' The current code is set before the refreshes so the status bar and wallpaper pick up
            ' the new company.
            Master.SetCurCode(SystemData.Master.z_code, cCODE)
            HisabStatusBar.AllREFRESH()

            Call WallPaper.SetNew()

            If bCoCHANGED Then
                CompanyOpenStatus_v = eCoOpenSTATUS.OpenWithSuccess
                HisabStatusBar.SetMsgText("Company opens with success.", False)
            Else
                CompanyOpenStatus_v = eCoOpenSTATUS.Reopen
                ' The just-created message is shown once, then the flag is cleared so the next
                ' reopen gets the normal text.
                If bJustCreated Then
                    HisabStatusBar.SetMsgText("Company is ctreated and opened.", False)
                    bJustCreated = False
                Else
                    ' When the code was not changed, CurCode is compared with LastCode to tell an
                    ' open that is already active from one that still counts as a fresh open.
                    If Master.CurCode = Master.LastCode Then
                        HisabStatusBar.SetMsgText("Company is already opened.", False)
                    Else
                        HisabStatusBar.SetMsgText("Company opens with success.", False)
                    End If
                End If
            End If
            ' This event fires on both the changed and the reopen paths.
            SystemEvents.OnAfterCompanyOpen()
        Else
            ' Any other status, including UnableToCreate, leaves the current company untouched.
            CompanyOpenStatus_v = eCoOpenSTATUS.UnableToOpen
            HisabStatusBar.SetMsgText("Unable to open company " & cCODE.ToString & ".", False)
        End If
    End Sub

    ''' <summary>
    ''' This Friend flag is read and reset by both AfterSelectAnyCompany_* methods, and this class
    ''' never sets it to True.
    ''' </summary>
    Friend Shared bJustCreated As Boolean = False
    ''' <summary>
    ''' Follows the same steps and status rules as the MDB version, which keeps the two database
    ''' paths behaving alike.
    ''' </summary>
    Private Shared Sub AfterSelectAnyCompany_SqlServer(ByVal cCODE As String)
        Dim bCoCHANGED As Boolean = False

        If CompanyOpenStatus = eCoOpenSTATUS.NewCreated OrElse
            CompanyOpenStatus = eCoOpenSTATUS.OpenWithSuccess Then

            bCoCHANGED = ((Master.EmptyCo) Or (Not Master.EmptyCo And cCODE <> Master.CurCode))

            Master.SetCurCode(SystemData.Master.z_code, cCODE)
            HisabStatusBar.AllREFRESH()

            Call WallPaper.SetNew()

            If bCoCHANGED Then
                CompanyOpenStatus_v = eCoOpenSTATUS.OpenWithSuccess
                HisabStatusBar.SetMsgText("Company opens with success.", False)
            Else
                CompanyOpenStatus_v = eCoOpenSTATUS.Reopen
                If bJustCreated Then
                    HisabStatusBar.SetMsgText("Company is ctreated and opened.", False)
                    bJustCreated = False
                Else
                    If Master.CurCode = Master.LastCode Then
                        HisabStatusBar.SetMsgText("Company is already opened.", False)
                    Else
                        HisabStatusBar.SetMsgText("Company opens with success.", False)
                    End If
                End If
            End If
            SystemEvents.OnAfterCompanyOpen()
        Else
            CompanyOpenStatus_v = eCoOpenSTATUS.UnableToOpen
            HisabStatusBar.SetMsgText("Unable to open company " & cCODE.ToString & ".", False)
        End If
    End Sub

    ''' <summary>
    ''' Shows the current company read-only, passing z_code so the gate in CoEdit is met.
    ''' </summary>
    Public Shared Sub CurrentCoEdit()
        'Show Company Edit Dialog
        If Not Master.EmptyCo Then
            CoEdit(SystemData.Master.z_code, Master.CurCode, False)
        End If
    End Sub

    ''' <summary>
    ''' Runs only when security equals z_code and some company is current. bWithEdit switches on
    ''' both edit mode and an editable opening date, and cCODE need not be the current company.
    ''' </summary>
    Public Shared Sub CoEdit(ByVal security As String,
                             ByVal cCODE As String,
                             ByVal bWithEdit As Boolean)
        'Show Company Edit Dialog

        If SystemData.Master.z_code = security Then
            If Not Master.EmptyCo Then
                With New frmCOMPANY
                    .OpenCoCode = cCODE
                    .OpenWithEditMode = bWithEdit
                    .IsEditableOpeningDt = bWithEdit
                    .ShowDialog()
                    .Dispose()
                End With
                ' The status-bar text is cleared after the dialog closes.
                HisabStatusBar.SetMsgText("", False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removal is refused in a LAN session, in the same way as creation.
    ''' </summary>
    Public Shared Sub Co_Remove()
        If SystemData.Master.IsInLan Then
            oLIB.Msg.FontColor = Drawing.Color.Red
            oLIB.Msg.FontSize = 12
            oLIB.Msg.Show("Please try to remove company from" & vbCrLf & "Server location of the Application.", SystemData.Master.ProductName, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
        Else
            With New frmCOMPANY_DEL
                .ShowDialog()
                .Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' These are the actions CoOpenOrCreate chooses between, and NoOperation is its starting value.
    ''' </summary>
    Private Enum eOperation
        NoOperation
        CreateCoDialog
        OpenCoDialog
        OpenCoNoDialog
    End Enum



End Class
End Namespace
