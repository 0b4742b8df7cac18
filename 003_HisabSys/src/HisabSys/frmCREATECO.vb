' Creates a new company: it asks for confirmation, inserts a company row into the system master to
' get a generated code, and then prepares that company's business data. Business data is either a
' folder holding a copy of the data file, or a SQL Server database that is restored or created.
' There are two entry points. btnAdd runs CreateNew through ZENVAREX.Thermo.Show and then finishes
' on the form. btnCreateBaro starts ProgressThread1, whose TaskManaged handler does the work
' through the company master helpers and whose TaskFinishAfter handler finishes. Both paths share
' NewCoCode_v, IsLastCreateSucess_v and cNewPeriod, and the helper subs read NewCoCode, so it must
' be set before they run.
Imports HisabSys.BusinessData
Imports HisabSys.SystemData
Imports Microsoft
Imports Microsoft.VisualBasic.DateAndTime
Imports HisabSys.ZENVAREX
Imports HisabSys.DataMaster

Namespace HisabSys
''' <summary>
''' Dialog form. Callers read NewCoCode and IsLastCreateSucess after it closes, and on success
''' DialogResult is set to OK.
''' </summary>
Friend Class frmCREATECO
	Inherits HisabSys.oFormBase
    ''' <summary>
    ''' Parameterless delegate used to wrap the lambdas given to Control.Invoke, so code running off
    ''' the UI thread can set txtCO_NM1 or close the form on the thread that owns them.
    ''' </summary>
    Private Delegate Sub d()

    ''' <summary>
    ''' Code returned by the generator. It stays empty until an attempt yields a code, and it stays
    ''' set even if later steps fail; btnAdd relies on that to delete the master row after a failed
    ''' SQL Server creation.
    ''' </summary>
    Public ReadOnly Property NewCoCode() As String
        Get
            Return NewCoCode_v
        End Get
    End Property
    Dim NewCoCode_v As String = ""
    ''' <summary>
    ''' Becomes True when ServerPresentRestoreIt_SQLS, ServerAbsentCreateNew_SQLS, CreateNewMDB or
    ''' ProgressThread1_TaskManaged sets the backing field. btnAdd may then overwrite it from the
    ''' Thermo result.
    ''' </summary>
    Public ReadOnly Property IsLastCreateSucess() As Boolean
        Get
            Return IsLastCreateSucess_v 
        End Get
    End Property
    Dim IsLastCreateSucess_v As Boolean = False

    ''' <summary>
    ''' Gives a placeholder when the textbox is blank or only spaces, otherwise the untrimmed text.
    ''' For example, "  " gives "New Company" and " Acme" stays " Acme", so this never returns a
    ''' blank string.
    ''' </summary>
    Private ReadOnly Property NewCoName() As String
        Get
            If IsNewCoNameBlank Then Return "New Company"
            Return Me.txtCO_NM1.Text.ToString
        End Get
    End Property
    Private ReadOnly Property IsNewCoNameBlank() As Boolean
        Get
            Return txtCO_NM1.Text.ToString.Trim.Length <= 0
        End Get
    End Property
    ''' <summary>
    ''' Period text shown in the confirmation boxes. It is set only in dtOpening1_ValueChanged and
    ''' is empty until the opening date has changed at least once.
    ''' </summary>
    Dim cNewPeriod As String = ""

    ''' <summary>
    ''' When Value really changes, the date assignment below raises ValueChanged, which fills
    ''' dtClosing1 and cNewPeriod before the user clicks anything.
    ''' </summary>
    Private Sub frmCREATECO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Select Case Me.ThemeApply
            ' With no theme, the designer colours are left as they are.
            Case eThemeApply.None : 
            Case eThemeApply.Theme
                Me.XPanel2.Background.FillColor = SystemData.Skins.Themes.GetTheme.ButtonsBack
                XPanel2.Invalidate()
        End Select
        
        ' Lets Esc trigger btnExit, which closes the form unless btnAdd has disabled it.
        Me.CancelButton = Me.btnExit
        ' The default opening date is 1 April of the current year at midnight.
        Me.dtOpening1.Value = New Date(Now.Year, 4, 1)
    End Sub
	
	Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Runs the synchronous creation: confirm, lock the UI, run CreateNew under a progress window,
	''' then either clean up after a failure or report success, switch company and offer the edit
	''' dialog.
	''' </summary>
	Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' PadRight(10) widens each label to ten characters, so the name and period values start in
        ' the same column of the message box.
        Dim xMsg As String = vbNewLine & vbNewLine
        xMsg &= "Name:".PadRight(10) & NewCoName & vbNewLine
        xMsg &= "Period:".PadRight(10) & cNewPeriod

        ' Button2, No, is the default, so pressing Enter does not create a company; any answer
        ' other than Yes leaves nothing changed.
        If oLIB.Msg.Show("Want to create a new company ?" & xMsg, Me.Text, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) <> eYesNoANS.Yes Then Exit Sub

        ' Exit, Add and the control box are all disabled so the form cannot be closed or
        ' re-entered while CreateNew runs. They are re-enabled at the end whatever the outcome.
        btnExit.Text = "Cancel"
        btnExit.Enabled = False
        btnAdd.Enabled = False
        Me.ControlBox = False

        ' The flag is cleared before the run so that an earlier success is not taken for this one;
        ' bJustCreated mirrors it.
        IsLastCreateSucess_v = False
        SystemData.Company.Dialogs.bJustCreated = IsLastCreateSucess_v

        ' Thermo.Show runs CreateNew with a progress window. The object it returns is then checked
        ' for the text "OK".
        Dim Result = ZENVAREX.Thermo.Show(AddressOf CreateNew, "Create New Company", "OK")

        ' When Result is Nothing the flag keeps whatever CreateNew's helpers set. Otherwise the
        ' returned text decides it and overrides the helpers.
        If Result IsNot Nothing Then
            IsLastCreateSucess_v = Result.ToString.Contains("OK")
            SystemData.Company.Dialogs.bJustCreated = IsLastCreateSucess_v
        End If

        If Me.IsLastCreateSucess Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        btnExit.Text = "Exit"

        ' On failure, only a SQL Server business setup removes the master row that CreateNew
        ' inserted, and only if a code was generated. This keeps an abandoned company out of the
        ' company table.
        If Me.IsLastCreateSucess = False Then
            Select Case HisabSys.BusinessData.Master.DataBaseType()
                Case eDataBaseTyp.MDB : 
                Case eDataBaseTyp.SQLServer : If Not ModuleSystem.IsEmpty(Me.NewCoCode) Then DataMaster.oSQL.Run.DeleteCommand(SystemData.Master.CompanyData.TableName, SystemData.Company.Master.IdField & "=" & oLIB.Strings.ToSave(Me.NewCoCode), DataMaster.oSQL.MasterConnString)
                Case eDataBaseTyp.MySQL :
            End Select
        Else
            ' The summary is rebuilt rather than reused because CreateNew may have changed
            ' txtCO_NM1, by renaming a blank name to "New Company n" or by copying a name restored
            ' from an existing database.
            xMsg = vbNewLine & vbNewLine
            xMsg &= "Name:".PadRight(10) & NewCoName & vbNewLine
            xMsg &= "Period:".PadRight(10) & cNewPeriod

            ' Styles the success box before showing it.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = System.Drawing.Color.Khaki
            oLIB.Msg.Show("Successfully created and opend the company." & xMsg, Me.Text & " [" & Me.NewCoCode & "]", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)

            ' The selection routine runs only when the new company is not already current, so an
            ' open company is not reloaded.
            If SystemData.Company.Master.CurCode <> Me.NewCoCode Then SystemData.Company.Dialogs.AfterSelectAnyCompany(Me.NewCoCode)

            Me.CompanyEditOnRequest()
        End If

        btnExit.Enabled = True
        btnAdd.Enabled = True
        Me.ControlBox = True

    End Sub

    ''' <summary>
    ''' Derives the closing date from the opening date and builds the period text from both.
    ''' Comparing a Date to Nothing tests for the default Date value, and in that case only the
    ''' period text is cleared.
    ''' </summary>
    Private Sub dtOpening1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtOpening1.ValueChanged
        
        If Me.dtOpening1.Value = Nothing Then
            Me.cNewPeriod = ""
        Else
            Me.dtClosing1.Value = SystemData.Company.Period.GenClosingDt(Me.dtOpening1.Value).Date
            ' Redraws the closing picker at once, so the derived date shows before the period text
            ' is built.
            Me.dtClosing1.Refresh()

            Me.cNewPeriod = SystemData.Company.Period.mkPERIOD(Me.dtOpening1.Value, Me.dtClosing1.Value)
        End If

    End Sub

    ''' <summary>
    ''' Worker passed to Thermo.Show. It marks the status NewCreating, inserts the master company
    ''' row under MyLock to get a code, renames a blank company after its code, then branches on the
    ''' business database type to build the company's data. Because it may run off the UI thread,
    ''' every control write goes through Invoke when InvokeRequired.
    ''' </summary>
    Private Sub CreateNew(ByVal sender As Object, ByVal e As ThermoEventArgs)

        e.Sleep(1)
        e.Window.AutoCounterStart(eShowAutoCounter.Details)
        SystemData.Company.Dialogs.SetCompanyOpenStatus(SystemData.Master.z_code, eCoOpenSTATUS.NewCreating)

        e.Window.Message = "Generating new company code ... "

        ' CoFields and CoValues are built in step. Fields start as NameField, and values as the
        ' name with the two dates appended, so they stay paired column for column.
        Dim CoCode As String = ""
        Dim CoFields As String = ""

        Dim CoValues As String = ""
        CoFields = SystemData.Company.Master.NameField
        CoValues = NewCoName

        Dim MasterConn As String = SystemData.Master.CompanyData.ConnString
        ' SetLock returns a handle that IsLocked checks. If the lock is not held, nothing is
        ' inserted, CoCode stays empty and the whole of the rest of CreateNew is skipped.
        Dim z_lock As Integer = MyLock.SetLock

        If ZENVAREX.MyLock.IsLocked(z_lock) Then
            ' SystemDatabaseType chooses where the master company table lives. This is separate
            ' from BusinessData.Master.DataBaseType, which chooses where the company's business
            ' data goes, so any pairing of the two is handled.
            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB
                    ' NewCoName never returns a blank string, so in practice the name, and the
                    ' dates when valid, are always added here.
                    If Not ModuleSystem.IsEmpty(CoValues) Then

                        CoValues = oLIB.Strings.ToSave(CoValues)

                        ' The dates are added only when both are non-null; otherwise the row is
                        ' inserted with the name alone. MDB uses ToSave with the MDB type, while
                        ' SQL Server below uses ToSaveSql.
                        If Not oLIB.Dates.IsNullDate(dtOpening1.Value) And Not oLIB.Dates.IsNullDate(dtClosing1.Value) Then
                            CoFields &= ", open_dt, close_dt "
                            CoValues &= ", " & oLIB.Dates.ToSave(dtOpening1.Value, eDataBaseTyp.MDB)
                            CoValues &= ", " & oLIB.Dates.ToSave(dtClosing1.Value, eDataBaseTyp.MDB)
                        End If

                    End If

                    Dim SystemDbPwd As String = SystemData.Master.CompanyData.Pwd
                    Dim SystemConnString As String = DataMaster.oMDB.mkAdvConnString(SystemData.Master.SysPath & SystemData.Master.CompanyData.DbFileName, SystemDbPwd, True)

                    If ModuleSystem.IsEmpty(CoFields) = False AndAlso ModuleSystem.IsEmpty(CoValues) = False Then
                        ' GetInsertedID.Chars inserts the row into the master table and returns
                        ' the new id as text. The second form runs when either list is empty and
                        ' passes no field list.
                        CoCode = DataMaster.GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, SystemData.Master.CompanyData.TableName, SystemData.Company.Master.IdField, 3, MasterConn, CoFields, CoValues, True)
                    Else
                        CoCode = DataMaster.GenID.GetInsertedID.Chars(eDataBaseTyp.MDB, SystemData.Master.CompanyData.TableName, SystemData.Company.Master.IdField, 3, MasterConn, True)
                    End If

                ' Same steps as MDB, but the date format is SQL Server's and the insert goes
                ' through oSQL.MasterConnString.
                Case eDataBaseTyp.SQLServer
                    If Not ModuleSystem.IsEmpty(CoValues) Then

                        CoValues = oLIB.Strings.ToSave(CoValues)

                        If Not oLIB.Dates.IsNullDate(dtOpening1.Value) And Not oLIB.Dates.IsNullDate(dtClosing1.Value) Then
                            CoFields &= ", open_dt, close_dt "
                            CoValues &= ", " & oLIB.Dates.ToSaveSql(dtOpening1.Value)
                            CoValues &= ", " & oLIB.Dates.ToSaveSql(dtClosing1.Value)
                        End If

                    End If

                    If ModuleSystem.IsEmpty(CoFields) = False AndAlso ModuleSystem.IsEmpty(CoValues) = False Then
                        CoCode = DataMaster.GenID.GetInsertedID.Chars(eDataBaseTyp.SQLServer, SystemData.Master.CompanyData.TableName, SystemData.Company.Master.IdField, 3, DataMaster.oSQL.MasterConnString, CoFields, CoValues, True)
                    Else
                        CoCode = DataMaster.GenID.GetInsertedID.Chars(eDataBaseTyp.SQLServer, SystemData.Master.CompanyData.TableName, SystemData.Company.Master.IdField, 3, DataMaster.oSQL.MasterConnString, True)
                    End If

                Case eDataBaseTyp.MySQL :
            End Select

            ' The lock is released right after code generation, so only the insert and id step is
            ' serialised.
            ZENVAREX.MyLock.SetUnLock(z_lock)
        End If

        ' An empty code means the insert did not happen or returned no id; the form then keeps no
        ' code and the flag stays False.
        If CoCode.Length > 0 Then
            NewCoCode_v = CoCode
            e.Window.MessageAppend = "(" & CoCode.ToString & ")"

            ' A blank name is replaced by the placeholder plus the numeric value of the code. For
            ' example, code "007" gives Val 7, so "New Company 7", and code "A01" gives Val 0, so
            ' "New Company 0".
            If Me.IsNewCoNameBlank Then
                Dim xNm As String = Me.NewCoName
                xNm &= Space(1)
                xNm &= Val(Me.NewCoCode).ToString.Trim
                ' The column names co_nm and co_code are written out here, whereas the insert used
                ' NameField and IdField.
                Dim mySet As String = " co_nm=" & oLIB.Strings.ToSave(xNm)
                Dim myWhere As String = " co_code=" & oLIB.Strings.ToSave(Me.NewCoCode)

                e.Window.Message = "Updating company name ..."

                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB : 
                        DataMaster.oMDB.Run.UpdateCommand(SystemData.Master.CompanyData.TableName, mySet, myWhere, SystemData.Master.CompanyData.ConnString)
                    Case eDataBaseTyp.SQLServer : 
                        DataMaster.oSQL.Run.UpdateCommand(SystemData.Master.CompanyData.TableName, mySet, myWhere, DataMaster.oSQL.MasterConnString)
                End Select

                ' The textbox is updated so the success message in btnAdd, which reads NewCoName,
                ' shows the stored name.
                If txtCO_NM1.InvokeRequired = True Then 'invokeRequired required compares the thread ID of the
                    'calling thread to the thread ID of the creating thread.
                    'these threads are different, then it returns true.
                    Me.txtCO_NM1.Invoke(New d(Sub() Me.txtCO_NM1.Text = xNm))
                Else
                    Me.txtCO_NM1.Text = xNm
                End If

            End If

            Select Case HisabSys.BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB :
                    e.Window.Message = "Creating business data folder ..."
                    CreateNewMDB(sender, e)

                Case eDataBaseTyp.SQLServer :
                    e.Window.Message = "Updating server ..."
                    Dim coName As String = ""
                    ' The server database name comes from the code. If a database with that name
                    ' already exists, its company info is restored instead of a new database being
                    ' created.
                    coName = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)

                    If DataMaster.oSQL.IsDatabaseExist5(coName) = True Then
                        e.Window.Message = "Restoring company info. from existing database ..."
                        ServerPresentRestoreIt_SQLS(sender, e)
                    Else
                        e.Window.Message = "Creating new business database ..."
                        ServerAbsentCreateNew_SQLS(sender, e)
                    End If

                    ' The flag was set inside the helper just called. On success the dialog result
                    ' and the NewCreated status are set here, on this path only.
                    If Me.IsLastCreateSucess Then
                        e.Window.Message = "Successfully completed."
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        SystemData.Company.Dialogs.SetCompanyOpenStatus(SystemData.Master.z_code, eCoOpenSTATUS.NewCreated)

                    Else
                        ' On failure the failure text goes to the status bar and the progress
                        ' window, and the form is closed on the UI thread.
                        Me.btnExit.PerformClick()
                        SystemData.HisabStatusBar.SetMsgText("Fail! Unable to create the setver database.", False)
                        e.Window.Message = "Fail! Unable to create the setver database."
                        If Me.InvokeRequired = True Then
                            Me.Invoke(New d(Sub() Me.Close()))
                        Else
                            Me.Close()
                        End If
                        'Should invoke this thread when used close (we called botton, reflects in both thread)
                    End If

                Case eDataBaseTyp.MySQL :
                    e.Window.Message = "Updating server ..."

            End Select
        End If
    End Sub

    ''' <summary>
    ''' For an existing server database, the first row of its company table is taken, its co_code is
    ''' replaced by the new code, and that row is written as an update to the master company table.
    ''' A stored non-blank name is copied into txtCO_NM1. The success flag is set once the
    ''' DataBaseType check passes, whether or not the table was found.
    ''' </summary>
    Private Sub ServerPresentRestoreIt_SQLS(ByVal sender As Object, ByVal e As ThermoEventArgs)
        If HisabSys.BusinessData.Master.DataBaseType() = eDataBaseTyp.SQLServer Then
            Dim CoCode As String = Me.NewCoCode

            e.Window.Message = "Restoring company info. from existing database ..."
            Dim TblName As String = ""
            TblName = SystemData.Master.CompanyData.TableName

            Dim CoDbName As String = ""
            CoDbName = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)

            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB :
                    Dim newCoSqlConn As String = DataMaster.oSQL.ConnStringOfAnyBusiness(CoDbName)

                    If DataMaster.oSQL.IsTableExist5(TblName, newCoSqlConn) Then
                        e.Window.MessageAppend = "Sql Server to company table of system MDB."

                        Dim bs As New BindingSource
                        ' Only the first row is used; the database is expected to hold a single
                        ' company row.
                        bs.DataSource = DataMaster.oSQL.OpenQuery("SELECT TOP 1 * FROM " & TblName, newCoSqlConn, Nothing, -100)
                        bs.MoveFirst()

                        ' The code is overwritten before the script is built, so the update is
                        ' passed co_code set to the new code, the master row just inserted.
                        bs.Current("co_code") = CoCode
                        Dim myWhere As String = ""
                        myWhere = DataMaster.oSQL.Scripts.UpdateCommand(bs, "co_code")

                        ' A blank stored name leaves the textbox as it was, whether that is the
                        ' user's text or the "New Company n" rename.
                        If bs.Current("co_nm").ToString.Trim.Length > 0 Then
                            'CO_NAME TEXTBOX IS OTHER THREAD, SO NOT ABLE TO CHANGE IN BACKGROUND THREAD
                            'MEANS MAIN THREAD CONTROL. SO BACKGROUND THREAD NOT ABLE TO CHANGE.
                            'INVOKEREQUIRED, INVOKE, DELEGATE: HELP TO SET WITH KEEPING NO THREAD DIFFERENCE
                            If txtCO_NM1.InvokeRequired = True Then
                                txtCO_NM1.Invoke(New d(Sub()
                                                           txtCO_NM1.Text = bs.Current("co_nm").ToString
                                                           txtCO_NM1.Refresh()
                                                       End Sub))
                            Else
                                txtCO_NM1.Text = bs.Current("co_nm").ToString
                                txtCO_NM1.Refresh()
                            End If
                        End If
                        ' An MDB master runs the script generated by the SQL Server script builder
                        ' against CompanyData.ConnString.
                        DataMaster.oMDB.Run.UpdateCommand(myWhere, SystemData.Master.CompanyData.ConnString)
                    End If

                Case eDataBaseTyp.SQLServer :
                    Dim SystemSqlConn As String = DataMaster.oSQL.ConnStringOfAnyBusiness(CoDbName)

                    If DataMaster.oSQL.IsTableExist5(TblName, SystemSqlConn) Then
                        e.Window.MessageAppend = "Sql Server to company table of Sql Server."

                        Dim bs As New BindingSource
                        bs.DataSource = DataMaster.oSQL.OpenQuery("SELECT TOP 1 * FROM " & TblName, SystemSqlConn, Nothing, -100)
                        bs.MoveFirst()

                        bs.Current("co_code") = CoCode
                        Dim myWhere As String = ""
                        myWhere = DataMaster.oSQL.Scripts.UpdateCommand(bs, "co_code")

                        If bs.Current("co_nm").ToString.Trim.Length > 0 Then
                            'CO_NAME TEXTBOX IS OTHER THREAD, SO NOT ABLE TO CHANGE IN BACKGROUND THREAD
                            'MEANS MAIN THREAD CONTROL. SO BACKGROUND THREAD NOT ABLE TO CHANGE.
                            'INVOKEREQUIRED, INVOKE, DELEGATE: HELP TO SET WITH KEEPING NO THREAD DIFFERENCE
                            If txtCO_NM1.InvokeRequired = True Then 'invokeRequired required compares the thread ID of the
                                'calling thread to the thread ID of the creating thread.
                                'these threads are different, then it returns true.
                                txtCO_NM1.Invoke(New d(Sub()
                                                           txtCO_NM1.Text = bs.Current("co_nm").ToString
                                                           txtCO_NM1.Refresh()
                                                       End Sub))
                            Else
                                txtCO_NM1.Text = bs.Current("co_nm").ToString
                                txtCO_NM1.Refresh()
                            End If
                        End If
                        ' With a SQL Server master, the update goes to oSQL.MasterConnString.
                        DataMaster.oSQL.Run.UpdateCommand(myWhere, DataMaster.oSQL.MasterConnString)

                    End If
            End Select

            Me.IsLastCreateSucess_v = True

        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh business database from the backup for this code; if that fails it exits with
    ''' the flag still False. Otherwise it copies the company's master row into the new database,
    ''' upgrades the database structure, and sets the flag. An exception in the copy step is shown
    ''' by MyError but does not stop the upgrade or the flag.
    ''' </summary>
    Private Sub ServerAbsentCreateNew_SQLS(ByVal sender As Object, ByVal e As ThermoEventArgs)
        If HisabSys.BusinessData.Master.DataBaseType() = eDataBaseTyp.SQLServer Then
            Dim CoCode As String = Me.NewCoCode
            Dim CoDbName As String = ""
            CoDbName = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)

            e.Window.Message = "Creating new business database ..."
            If DataMaster.oSQL.DDL.CreateDatabaseFromBak(CoCode) = False Then Exit Sub
            e.Window.Message = "Updating company information on business datatabase ..."
            Try

                Dim myWhere As String = " co_code=" & oLIB.Strings.ToSave(CoCode)

                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB :

                        Dim BusinessData As String = oLIB.AddBs(SystemData.Master.MyServer) & oLIB.AddBs(SystemData.Master.FolderRootData) & CoCode & "\" & HisabSys.BusinessData.Master.DataFile()
                        Dim ConnString As String = DataMaster.oMDB.MkConnString(BusinessData, HisabSys.BusinessData.Master.DataFilePwd())
                        Dim TableName As String = SystemData.Master.CompanyData.TableName
                        If DataMaster.oMDB.IsTableExist(TableName, SystemData.Master.CompanyData.ConnString) Then
                            e.Window.MessageAppend = "From System MDB to Sql Server."

                            ' The master MDB row for this code is turned into an update script
                            ' that is run against the new business database.
                            Dim bsCo As New BindingSource
                            ' The master MDB row for this code is read back and written as an
                            ' update to the company table of the new business database.
                            bsCo.DataSource = DataMaster.oMDB.OpenQuery("SELECT TOP 1 * FROM " & TableName & " WHERE " & SystemData.Company.Master.IdField & "=" & ModuleSystem.ToSave(CoCode), SystemData.Master.CompanyData.ConnString, Nothing)
                            bsCo.MoveFirst()

                            Dim cSql As String = ""
                            cSql = DataMaster.oSQL.Scripts.UpdateCommand(bsCo)
                            DataMaster.oSQL.Run.UpdateCommand(cSql, DataMaster.oSQL.ConnStringOfAnyBusiness(CoDbName))
                        End If

                    Case eDataBaseTyp.SQLServer :

                        e.Window.MessageAppend = "From System Sql Server to Sql Server."

                        Dim CoSqlConn As String = DataMaster.oSQL.ConnStringOfAnyBusiness(CoDbName)

                        ' An existing company table in the new database is dropped first, so the
                        ' copy below recreates it from the master.
                        If DataMaster.oSQL.IsTableExist5(SystemData.Master.CompanyData.TableName, CoSqlConn) Then
                            DataMaster.oSQL.DDL.RemoveTable(SystemData.Master.CompanyData.TableName, CoDbName, True)
                        End If

                        ' Copies the company table from the "master" database into the new one,
                        ' filtered by myWhere to this company's co_code.
                        DataMaster.oSQL.DDL.CreateCopyDbToDb(SystemData.Master.CompanyData.TableName, "master", CoDbName, "", "", myWhere, False, True)

                End Select

            Catch ex As Exception
                MyError.Show(ex, True)
            End Try

            ' Runs for every path that got past CreateDatabaseFromBak, including one where the
            ' copy step threw.
            e.Window.Message = "Upgrading company database structure..."
            If ModuleSystem.IsEmpty(CoDbName) = False Then
                DataMaster.oSQL.DDL.MetaData.BakFileInfo.GetBusinessDbUpdate(CoDbName, True)
            End If

            Me.IsLastCreateSucess_v = True
        End If
    End Sub

    ''' <summary>
    ''' MDB setup: create the company folder, copy the data file into it, then write the master row
    ''' for this code into the copied file. If either file step fails it returns with the flag
    ''' False. A failure of only the company-info write still counts as success but adds a warning
    ''' to the message.
    ''' </summary>
    Private Sub CreateNewMDB(ByVal sender As Object, ByVal e As ThermoEventArgs)
        If HisabSys.BusinessData.Master.DataBaseType() = eDataBaseTyp.MDB Then
            Dim NewCode As String = Me.NewCoCode
            e.Window.Message = "Creating data folder ..."

            If NewFolder() = False Then Exit Sub

            e.Window.Message = "Creating data files ..."
            If CopyDataFile() = False Then Exit Sub

            e.Window.Message = "Updating company information on business datatabase ..."

            Dim xLast As Boolean = False

            Try

                Select Case HisabSys.BusinessData.Master.DataBaseType()

                    Case eDataBaseTyp.MDB :
                        ' The business file path is the company's code folder under the data root
                        ' plus DataFile, the same place CopyDataFile writes to.
                        Dim BusinessData As String = oLIB.AddBs(SystemData.Master.MyServer) & oLIB.AddBs(SystemData.Master.FolderRootData) & NewCode & "\" & HisabSys.BusinessData.Master.DataFile()
                        Dim ConnString As String = DataMaster.oMDB.MkConnString(BusinessData, HisabSys.BusinessData.Master.DataFilePwd())
                        Dim TableName As String = SystemData.Master.CompanyData.TableName
                        If DataMaster.oMDB.IsTableExist(TableName, SystemData.Master.CompanyData.ConnString) Then

                            Dim bs As New BindingSource
                            ' The master row for this code is read and applied as an update to the
                            ' copied file, so the template copy carries this company's name and
                            ' period.
                            bs.DataSource = DataMaster.oMDB.OpenQuery("SELECT TOP 1 * FROM " & TableName & " WHERE " & SystemData.Company.Master.IdField & "=" & ModuleSystem.ToSave(NewCode), SystemData.Master.CompanyData.ConnString, Nothing)
                            bs.MoveFirst()

                            Dim cSql As String = ""
                            cSql = DataMaster.oMDB.Scripts.UpdateCommand(bs)
                            DataMaster.oMDB.Run.UpdateCommand(cSql, ConnString)

                        End If

                    Case Else : 
                End Select

                ' This is reached only if nothing above threw, so xLast tells the message below
                ' whether the company info was stored.
                xLast = True

            Catch ex As Exception
                oLIB.ErrMessage(ex, "", False)
            End Try

            e.Window.Message = "Successfully completed. " & IIf(xLast, "", " But unable to store company info. onto business database.")
            Me.IsLastCreateSucess_v = True

            ' DialogResult and the NewCreated status are set here because CreateNew sets them only
            ' on its SQL Server path.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            SystemData.Company.Dialogs.SetCompanyOpenStatus(SystemData.Master.z_code, eCoOpenSTATUS.NewCreated)

        End If
    End Sub

    ''' <summary>
    ''' Returns True at once for server types without touching the disk, and False for any other
    ''' unknown type. For MDB it creates the code-named folder under the data root when missing, and
    ''' returns False if that throws.
    ''' </summary>
    Private Function NewFolder() As Boolean
        Dim xRet As Boolean = False
        Select Case HisabSys.BusinessData.Master.DataBaseType
            Case eDataBaseTyp.SQLServer, eDataBaseTyp.MySQL : xRet = True : Return xRet
            Case eDataBaseTyp.MDB : 
            Case Else : GoTo FoxRet
        End Select

        Try
            Dim FolderName As String = ModuleSystem.AddBs(SystemData.Master.MyServer) & ModuleSystem.AddBs(SystemData.Master.FolderRootData) & Me.NewCoCode

            If My.Computer.FileSystem.DirectoryExists(FolderName) Then
            Else
                My.Computer.FileSystem.CreateDirectory(FolderName)
            End If
            xRet = True
        Catch ex As Exception
        End Try

FoxRet:
        Return xRet
    End Function

    ''' <summary>
    ''' For MDB, copies the template DataFile from the data root into the company folder, and
    ''' returns True only if the folder exists and the copy completed. Server types jump to
    ''' ServerDb, which only shows instructions and returns True.
    ''' </summary>
    Private Function CopyDataFile() As Boolean
        Dim xRet As Boolean = False

        Select Case HisabSys.BusinessData.Master.DataBaseType
            Case eDataBaseTyp.SQLServer, eDataBaseTyp.MySQL : GoTo ServerDb
            Case eDataBaseTyp.MDB : 
            Case Else : GoTo FuncEnd
        End Select

        Try
            If HisabSys.BusinessData.Master.DataBaseType() = eDataBaseTyp.MDB Then
                Dim MyRoot As String = oLIB.AddBs(SystemData.Master.MyServer) & oLIB.AddBs(SystemData.Master.FolderRootData)
                Dim FolderName As String = MyRoot & oLIB.AddBs(Me.NewCoCode) 'Never use constant always use class for connections, becoz later it may variable.
                Dim SrcFile As String = MyRoot & HisabSys.BusinessData.Master.DataFile()
                If My.Computer.FileSystem.DirectoryExists(FolderName) Then
                    ' Overwrite is True, so any data file already in the folder is replaced with
                    ' the template.
                    My.Computer.FileSystem.CopyFile(SrcFile, FolderName & HisabSys.BusinessData.Master.DataFile(), True)
                    xRet = True
                End If
            Else
                xRet = True
            End If
        Catch ex As Exception
        End Try
        GoTo FuncEnd

ServerDb:
        Try
            Dim coName As String = ""
            coName = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(Me.NewCoCode)

            Select Case HisabSys.BusinessData.Master.DataBaseType
                Case eDataBaseTyp.SQLServer
                    System.Windows.Forms.MessageBox.Show("Pls, create dataBase in Sql Server: " & coName)
                    System.Windows.Forms.MessageBox.Show("Pls, creates new Tables and data.")
                Case eDataBaseTyp.MySQL
                    System.Windows.Forms.MessageBox.Show("Pls, create dataBase in MySql: " & coName)
                    System.Windows.Forms.MessageBox.Show("Pls, creates new Tables and data.")
            End Select
            xRet = True
        Catch ex As Exception
        End Try

FuncEnd:
        Return xRet
    End Function

    ''' <summary>
    ''' Second creation path: same confirmation, then ProgressThread1 starts with the opening date
    ''' as its parameter. Unlike btnAdd, it disables no buttons; TaskManaged and TaskFinishAfter do
    ''' the rest.
    ''' </summary>
    Private Sub btnCreateBaro_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateBaro.Click
		
        Dim xMsg As String = vbNewLine & vbNewLine
        xMsg &= "Name:".PadRight(10) & NewCoName & vbNewLine
        xMsg &= "Period:".PadRight(10) & cNewPeriod

		If oLIB.Msg.Show("Want to create a new company ?" & xMsg, Me.Text, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) <> eYesNoANS.Yes Then Exit Sub
		
		Me.btnExit.Text = "Cancel"
		IsLastCreateSucess_v = False
		
		SystemData.Company.Dialogs.bJustCreated = IsLastCreateSucess_v
	    
        Me.ProgressThread1.Start(Me.dtOpening1.Value, "")
    End Sub

	''' <summary>
	''' Runs the task for btnCreateBaro. It takes the date parameter, or Now when none is passed,
	''' and cancels on a null date. GenCompanyIDs creates the company, then the business data is
	''' prepared by database type. The result code and the success flag are set only when that
	''' preparation succeeds.
	''' </summary>
	Private Sub ProgressThread1_TaskManaged(ByVal sender As Object, ByVal e As ProgressEventArgs) Handles ProgressThread1.TaskManaged
        Dim xFromDt As Date
        If e.Parameter IsNot Nothing Then
            xFromDt = CDate(e.Parameter)
        Else
            xFromDt = Now
        End If

        If oLIB.Dates.IsNullDate(xFromDt) Then e.Cancel = True

        If e.Cancel = False Then

            Dim xCoCode As String
            e.Sleep(1)

            xCoCode = ""

            Dim xNewCO As String = Me.txtCO_NM1.Text.ToString

            ' The raw textbox text is passed here, not NewCoName, so a blank name is left to
            ' GenCompanyIDs.
            xCoCode = SystemData.Company.Master.GenCompanyIDs(xNewCO, xFromDt, e)

            Dim xCopied As Boolean = False

            If ModuleSystem.IsEmpty(xCoCode) = False Then
                NewCoCode_v = xCoCode

                ' The textbox gets the stored company name only when this handler runs off the UI
                ' thread; the form is activated again at the same time.
                If txtCO_NM1.InvokeRequired = True Then
                    Me.txtCO_NM1.Invoke(New d(Sub()
                                                  Me.txtCO_NM1.Text = SystemData.Company.Master.GetInfo(xCoCode, eCompanyInfoTYP.CoName)
                                                  Me.Activate()
                                              End Sub))
                End If

                e.Message = "Updating server ..."
                e.PerformStep()

                If HisabSys.BusinessData.Master.DataBaseType() = eDataBaseTyp.MDB Then xCopied = SystemData.Company.Master.CopyBusinessMDB(xCoCode, e)
                ' For SQL Server, restoring from an existing database is tried first, and creating
                ' from the backup is the fallback when the restore returns False.
                If HisabSys.BusinessData.Master.DataBaseType() = eDataBaseTyp.SQLServer Then
                    If SystemData.Company.Master.RestoreServerToCompanyTable(xCoCode, e) Then
                        xCopied = True
                    Else
                        xCopied = SystemData.Company.Master.CreateBusinessServerFromBak(xCoCode, e)
                    End If

                End If

                ' Only a successful copy or restore leads to the structure upgrade (SQL Server
                ' only), the result code and the success flag. Otherwise the flag stays False and
                ' TaskFinishAfter cancels.
                If xCopied Then
                    If HisabSys.BusinessData.Master.DataBaseType() = eDataBaseTyp.SQLServer Then
                        Dim xNewCoSQLDbName As String = ""
                        xNewCoSQLDbName = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(xCoCode)
                        e.Message = "Upgrading business database structure..." & xNewCoSQLDbName
                        e.PerformStep()
                        If ModuleSystem.IsEmpty(xNewCoSQLDbName) = False Then
                            DataMaster.oSQL.DDL.MetaData.BakFileInfo.GetBusinessDbUpdate(xNewCoSQLDbName, True)
                        End If
                    End If

                    e.Message = "Successfully completed."
                    e.Result = xCoCode
                    IsLastCreateSucess_v = True
                End If
            End If
        End If
    End Sub

	''' <summary>
	''' Runs after the task. On failure the dialog result is Cancel. On success it sets the
	''' NewCreated status, switches to the new company if it is not current, offers the edit dialog,
	''' then sets OK.
	''' </summary>
	Private Sub ProgressThread1_TaskFinishAfter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressThread1.TaskFinishAfter
		If Me.IsLastCreateSucess = False Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            SystemData.Company.Dialogs.SetCompanyOpenStatus(SystemData.Master.z_code, eCoOpenSTATUS.NewCreated)
            If SystemData.Company.Master.CurCode <> Me.NewCoCode Then SystemData.Company.Dialogs.AfterSelectAnyCompany(Me.NewCoCode)
            Me.CompanyEditOnRequest()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
	End Sub
	
	''' <summary>
	''' Opens the company editor only when the checkbox is ticked and a code exists. It shows
	''' frmCOMPANY modally in edit mode with the opening date editable, then disposes it once it
	''' closes.
	''' </summary>
	Private Sub CompanyEditOnRequest()
		If Me.chkEditCompany.Checked = True And ModuleSystem.IsEmpty(Me.NewCoCode) = False Then
			SystemData.HisabStatusBar.SetMsgText("Updating company info. table ...",False)
            
			Dim frm As New frmCOMPANY
			
			frm.OpenCoCode = Me.NewCoCode
			frm.OpenWithEditMode = True
            frm.IsEditableOpeningDt = True
			frm.ShowDialog()
			frm.Dispose()
			frm = Nothing 
		End If
	End Sub
End Class
End Namespace
