' Decides whether the current system date is allowed, using a build date (Master.Permit_Dt) and a
' one-row permit table that holds two encrypted date columns, cSTART and cLAST. TableName and
' ConnString select the table and connection for the configured database type. IsValidTable checks
' that the table exists, and on SQL Server IsPresentTableInMaster also creates and seeds it.
' CryptoDt reads the row, decrypts it with System.DoDecrypt, rewrites it through Save when cSTART
' does not hold the expected value, moves cLAST forward, and passes only when today lies between
' cLAST and the build date. ChkLegalDate combines that result with a plain text comparison and
' shows a message on failure.
Namespace HisabSys.Authentication
Class Permit
    ''' <summary>
    ''' After decryption, cSTART must hold this value. When it does not, CryptoDt writes the value
    ''' back encrypted, and any current date that compares as text below it is never stored in
    ''' cLAST.
    ''' </summary>
    Private Const C_TESTCODE_DE As String = "20080621"

    ''' <summary>
    ''' The permit table is read and updated through this user-data connection. Only
    ''' IsPresentTableInMaster creates and seeds the table, and it uses oSQL.MasterConnString
    ''' instead.
    ''' </summary>
    Friend Shared ReadOnly Property ConnString() As String
        Get
            ConnString = SystemData.Master.UserData.ConnString
        End Get
    End Property

    ''' <summary>
    ''' MDB always uses the plain name. On any other database type a non-Hisab business gets the
    ''' data catalog as a prefix, so a catalog "ACC" yields "ACC_dPERMIT".
    ''' </summary>
    Shared ReadOnly Property TableName() As String
        Get

            If SystemData.Master.SystemDatabaseType = eDataBaseTyp.MDB Then
                Return "dPERMIT"
            End If

            If BusinessData.Master.IsNonHisab Then
                Return BusinessData.Master.DataCatalog & "_dPERMIT"
            End If

            Return "dPERMIT"

        End Get

    End Property

    ''' <summary>
    ''' In CompleteFree mode the result is Master.IsCompleteFree and no date is checked. In every
    ''' other mode both the text comparison and CryptoDt must pass, and one message covers either
    ''' failure.
    ''' </summary>
    Friend Shared Function ChkLegalDate() As Boolean

        If Master.AuthoringMode = eAuthoringMode.CompleteFree Then
            Return Master.IsCompleteFree
        End If

        '/*
        'chk dates before asking for license key and authentication
        '*/

        '/*
        'Date(s) stored values must be only operated in BRITISH lang format
        '*/
        Dim lStatus As Boolean = False
        Dim dCurr_text As String = oLIB.Dates.DTOS(Now)

        ' VB And does not short-circuit, so CryptoDt always runs here and may rewrite the table
        ' even when the text comparison has already failed. Comparing the two strings follows date
        ' order only if DTOS and Permit_Dt share one fixed-width, year-first layout.
        If dCurr_text <= Master.Permit_Dt And CryptoDt() Then   '/*  OK, System date is lower or equals to Build date*/
            lStatus = True
        Else
            ' This message also appears when CryptoDt fails and has already shown its own error,
            ' so the user can see two messages for one check.
            Dim cMsgText As String = SystemData.Master.ProductName & vbCrLf
            cMsgText = cMsgText & "Sorry, Improper installation date !" & vbCrLf & vbCrLf
            cMsgText = cMsgText & "Install again." & vbCrLf
            cMsgText = cMsgText & "Contact Ph. " & SystemData.Master.PhoneLand & Space(20)
            Msg.Show(cMsgText, SystemData.Master.ProductName, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
        End If

        Return lStatus

    End Function

    ''' <summary>
    ''' On SQL Server, reading this property can create the table on the server and can show
    ''' messages, because it calls IsPresentTableInMaster with the existence check on. Any database
    ''' type other than MDB or SQL Server returns False.
    ''' </summary>
    Shared ReadOnly Property IsValidTable() As Boolean
        Get
            Select Case SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB
                    ' Without an MDB connection string the existence check cannot run, so the
                    ' table counts as absent.
                    If IsEmpty(ConnString) Then
                        Return False
                    End If
                    Return oMDB.IsTableExist(TableName, ConnString)
                Case eDataBaseTyp.SQLServer
                    Return IsPresentTableInMaster(True)
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Works only against the master connection and only when an admin login exists. With bChkExist
    ''' False the table is assumed present and no creation is tried. A missing table gets the create
    ''' script, run with a wait window shown, and then exactly one seeded row. Any path that ends
    ''' False shows one of two messages naming the table.
    ''' </summary>
    Private Shared Function IsPresentTableInMaster( _
        Optional ByVal bChkExist As Boolean = True _
    ) As Boolean

        Dim lStatus As Boolean = False

        Dim cNewConnString As String = oSQL.MasterConnString
        ' When this returns False nothing else is attempted, lStatus stays False, and the user
        ' sees the login-user message below.
        Dim lIsLgnUser As Boolean = oSQL.DDL.IsHasAdminUser()
        If lIsLgnUser Then
            Dim cTableName As String = TableName
            If bChkExist Then
                lStatus = oSQL.IsTableExist5(cTableName, cNewConnString)
            Else
                lStatus = True
            End If

            '/*
            'Run create script, if the table is absent
            '*/
            If Not (lStatus) Then
                Dim cScript As String = ""
                cScript = oSQL.Scripts.CreateDpermitTableInMasterDb()
                ' An empty script skips creation and leaves lStatus False, which leads to the
                ' "Unable to create" message.
                If cScript.Length > 0 Then
                    ZENVAREX.WaitWind.Start()
                    lStatus = oSQL.DDL.Run(cScript, cNewConnString, 900)
                    ZENVAREX.WaitWind.Stop(Nothing)
                    ' The seed row is inserted only after the create script reports success.
                    ' Without this row, Save would have no row to update and CryptoDt would read
                    ' empty columns.
                    If lStatus Then

                        Dim t_cCurDate_text As String = oLIB.Dates.DTOS(Now)

                        '/*Test start date */
                        Dim t_cpc_start_DATE As String = C_TESTCODE_DE

                        Dim oInsert As New sInsertSQL
                        oInsert.TABLEc = TableName
                        oInsert.FieldLISTc = "cSTART,cLAST"

                        '/*
                        'Save Permit start date PC date
                        'cLAST
                        '*/
                        Dim t_cpc_last_DATE As String = ""
                        ' cLAST gets today's encrypted date only when today lies between the
                        ' expected cSTART value and Permit_Dt by text comparison. Otherwise cLAST
                        ' is stored empty, and CryptoDt then fails because it has no last date to
                        ' compare against.
                        If (t_cCurDate_text >= t_cpc_start_DATE) And (t_cCurDate_text <= Master.Permit_Dt) Then
                            t_cpc_last_DATE = System.DoCrypt(t_cCurDate_text, "").ToString
                        End If

                        ' ToSave wraps each encrypted value for the VALUES list, and the field
                        ' order matches "cSTART,cLAST" above.
                        oInsert.ValueLISTc = ToSave(System.DoCrypt(t_cpc_start_DATE, "").ToString) & "," & _
                                             ToSave(t_cpc_last_DATE)
                        ' The row goes through the master connection string, while CryptoDt later
                        ' reads through ConnString, so both must reach the same table.
                        oInsert.Run(eDataBaseTyp.SQLServer, cNewConnString)

                        ' The z_user flag shows extra diagnostic messages.
                        If SystemData.Master.z_user Then
                            MessageBox.Show("Create the " & TableName & " server table with single row.")
                        End If

                    End If
                End If
            End If
        End If

        If Not (lStatus) Then
            If Not (lIsLgnUser) Then
                Msg.Show("Unable to create Login user." & vbCrLf & "Create it first, and next try" & vbCrLf & _
                         "to create the dPERMIT table in server.", _
                         "SERVER SIDE dPERMIT TABLE CREATION [" & TableName & "]", _
                         Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
            Else
                Msg.Show("Unable to create dPERMIT table in server.", _
                         "SERVER SIDE dPERMIT TABLE CREATION [" & TableName & "]", _
                         Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
            End If
        End If

        Return lStatus

    End Function

    ''' <summary>
    ''' This is the main date check. It reads the permit row, decrypts it, re-seeds it if cSTART
    ''' differs from the expected value, advances cLAST when today is newer, and then requires cLAST
    ''' &lt;= today &lt;= build date with both dates non-default. For example, if cLAST holds
    ''' yesterday and the build date is next month, cLAST moves to today and the check passes. If
    ''' the clock is set back before cLAST, today &lt; LastDate and the check fails. Any exception
    ''' shows a stop message and returns False, and so does any database type not handled here.
    ''' </summary>
    Friend Shared Function CryptoDt() As Boolean

        Dim lStatus As Boolean = False


        '/*
        'MDB type
        '*/
        Select Case SystemData.Master.SystemDatabaseType

            Case eDataBaseTyp.MDB

                Try

                    ' A missing MDB table skips every check, so the method returns False without a
                    ' message.
                    If oMDB.IsTableExist(TableName, ConnString) Then

                        Dim cCurDate As String = oLIB.Dates.DTOS(Now)
                        Dim cBuildDate As String = Master.Permit_Dt

                        '/* Date operation formats should be BRITISH    */
                        oLIB.CULTURE.SetBritish()
                        ' STOD parses the text with the British culture set, and the default
                        ' culture is restored right after so other parsing in the application is
                        ' unaffected.
                        Dim CurDate As Date = oLIB.Dates.Convert.STOD(cCurDate)
                        Dim BuildDate As Date = oLIB.Dates.Convert.STOD(cBuildDate)
                        oLIB.CULTURE.SetDefaultCulture()

                        Dim cCpyDate_cStart_text As String = ""
                        Dim cCpyDate_cLast_text As String = ""
                        Dim t_cpc_Start_DATE As String = ""
                        Dim t_Last_DATE As String = ""
                        Dim LastDate As Date

                        Dim oRd As OleDb.OleDbDataReader
                        oRd = oMDB.Reader("SELECT * FROM " & TableName, ConnString)
                        ' The loop keeps the values of the last row read. With no rows, both texts
                        ' stay empty.
                        If oRd.HasRows Then
                            While oRd.Read
                                cCpyDate_cStart_text = oRd("cStart").ToString
                                cCpyDate_cLast_text = oRd("cLast").ToString
                            End While
                        End If

                        ' Unlike the SQL Server branch, this branch passes empty column text to
                        ' DoDecrypt as well. A CryptographicException there yields "" after a
                        ' message box.
                        t_cpc_Start_DATE = System.DoDecrypt(cCpyDate_cStart_text.Trim, "")
                        t_Last_DATE = System.DoDecrypt(cCpyDate_cLast_text.Trim, "")

                        Const t_testDate_text As String = C_TESTCODE_DE
                        ' This branch runs whenever the decrypted start differs, including empty
                        ' or undecryptable text. It rewrites cSTART and, if today is in range,
                        ' cLAST. t_Last_DATE keeps the value read earlier, so a call that re-seeds
                        ' still checks against the old last date.
                        If t_cpc_Start_DATE <> t_testDate_text Then
                            Save("cSTART", System.DoCrypt(t_testDate_text, ""))
                            If (cCurDate >= t_testDate_text) And (cCurDate <= Master.Permit_Dt) Then
                                Save("cLAST", System.DoCrypt(cCurDate, ""))
                            End If
                            If SystemData.Master.z_user Then
                                MessageBox.Show("re-encrypted the dPERMIT.MDB")
                            End If

                        End If

                        ' With no last date, LastDate keeps its default #12:00:00 AM#, and step 3
                        ' below rejects that value.
                        If t_Last_DATE.Length > 0 Then
                            oLIB.CULTURE.SetBritish()
                            LastDate = oLIB.Dates.Convert.STOD(t_Last_DATE)
                            oLIB.CULTURE.SetDefaultCulture()
                        Else
                            t_Last_DATE = ""
                        End If

                        '/*-------------------------------*/
                        '/* 1. Chk system date between    */
                        '/*    st Permission login date */
                        '/* and st Build date(most - to)*/
                        '/*-------------------------------*/

                        If t_Last_DATE.Length > 0 And cBuildDate.Length > 0 Then
                            ' cLAST advances only to a strictly newer date that is still within
                            ' the build date. Because of this, the stored value never moves
                            ' backwards when the clock is set back.
                            If ((CurDate > LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#)) Then

                                '/*-------------------------------*/
                                '/* 2. System date larger or eq   */
                                '/* first Permission login date  */
                                '/* end lower/equals to Build date*/
                                '/*-------------------------------*/

                                If cCurDate.Length > 0 Then
                                    Save("cLAST", System.DoCrypt(cCurDate.Trim, ""))
                                End If

                            End If
                        End If

                        '/*--------------------------------------------*/
                        '/* 3. System date larger or eq first login    */
                        '/*    date but lower/eq to last login date    */
                        '/*--------------------------------------------*/

                        If (CurDate >= LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#) And (BuildDate <> #12:00:00 AM#) Then
                            lStatus = True
                        End If

                    End If

                Catch ex As Exception

                    Dim cMsg As String = ""
                    If SystemData.Master.z_user Then
                        cMsg = "DEVELOPER Msg: " & ex.Message
                    End If
                    Msg.Show("SORRY!" & vbCrLf & cMsg + vbCrLf + "Invalid system file access !" + vbCrLf + vbCrLf + _
                             "Closing the application now." + Space(25), _
                             SystemData.Master.ProductName, _
                             Msg.eMsgBtns.OK, _
                             Msg.eMsgIcon.StopIcon)
                End Try

                '/*
                'SQLServer type
                '*/
            Case eDataBaseTyp.SQLServer

                Try

                    ' The first read may create the table on the server, and the second read
                    ' checks again after a failed first attempt. Each read can show its own
                    ' messages.
                    Dim lIsTableExist As Boolean = IsValidTable
                    If Not (lIsTableExist) Then
                        lIsTableExist = IsValidTable
                    End If

                    If (lIsTableExist) Then
                        Dim cCurDate_text As String = oLIB.Dates.DTOS(Now)
                        Dim cBuildDate_text As String = Master.Permit_Dt

                        '/* Date operation formats should be BRITISH    */
                        oLIB.CULTURE.SetBritish()
                        Dim CurDate As Date = oLIB.Dates.Convert.STOD(cCurDate_text)
                        Dim BuildDate As Date = oLIB.Dates.Convert.STOD(cBuildDate_text)
                        oLIB.CULTURE.SetDefaultCulture()

                        Dim cCpyDate_cStart_text As String = ""
                        Dim cCpyDate_cLast_text As String = ""
                        Dim t_cpc_Start_DATE As String = ""
                        Dim t_cpc_Last_DATE As String = ""
                        Dim LastDate As Date

                        Dim oRd As SqlClient.SqlDataReader
                        ' The row is read through ConnString, not the master connection that was
                        ' used to create and seed it.
                        oRd = oSQL.Reader("SELECT * FROM " & TableName, ConnString)
                        If oRd.HasRows Then
                            While oRd.Read
                                cCpyDate_cStart_text = oRd("cStart").ToString
                                cCpyDate_cLast_text = oRd("cLast").ToString
                            End While
                        End If

                        ' Only non-blank text is decrypted, so empty columns never reach DoDecrypt
                        ' and never raise its message.
                        If cCpyDate_cStart_text.Trim.Length > 0 Then
                            t_cpc_Start_DATE = System.DoDecrypt(cCpyDate_cStart_text.Trim, "")
                        End If

                        If cCpyDate_cLast_text.Trim.Length > 0 Then
                            t_cpc_Last_DATE = System.DoDecrypt(cCpyDate_cLast_text.Trim, "")
                        End If

                        Const t_testDate_text As String = C_TESTCODE_DE
                        If t_cpc_Start_DATE <> t_testDate_text Then
                            Save("cSTART", System.DoCrypt(t_testDate_text, ""))
                            If (cCurDate_text >= t_testDate_text) And (cCurDate_text <= Master.Permit_Dt) Then
                                Save("cLAST", System.DoCrypt(cCurDate_text, ""))
                                ' The freshly written date becomes the last date for this call as
                                ' well, so a call that re-seeds the row can still pass: LastDate
                                ' equals CurDate, and step 3 accepts that.
                                t_cpc_Last_DATE = cCurDate_text
                            End If
                            If SystemData.Master.z_user Then
                                MessageBox.Show("re-encrypted the Permit.CrptoDt()")
                            End If

                        End If

                        If t_cpc_Last_DATE.Length > 0 Then
                            oLIB.CULTURE.SetBritish()
                            LastDate = oLIB.Dates.Convert.STOD(t_cpc_Last_DATE)
                            oLIB.CULTURE.SetDefaultCulture()
                        Else
                            t_cpc_Last_DATE = ""
                        End If

                        '/*-------------------------------*/
                        '/* 1. Chk system date between    */
                        '/*    st Permission PC date */
                        '/* and st Build date(most - to)*/
                        '/*-------------------------------*/

                        If t_cpc_Last_DATE.Length > 0 And cBuildDate_text.Length > 0 Then
                            If ((CurDate > LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#)) Then

                                '/*-------------------------------*/
                                '/* 2. System date larger or eq   */
                                '/* first Permission login date  */
                                '/* end lower/equals to Build date*/
                                '/*-------------------------------*/

                                If cCurDate_text.Length > 0 Then
                                    Save("cLAST", System.DoCrypt(cCurDate_text.Trim, ""))
                                End If

                            End If
                        End If

                        '/*--------------------------------------------*/
                        '/* 3. System date larger or eq first PC      */
                        '/*    date but lower/eq to last PC    */
                        '/*--------------------------------------------*/

                        If (CurDate >= LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#) And (BuildDate <> #12:00:00 AM#) Then
                            lStatus = True
                        End If

                    End If

                Catch ex As Exception

                    Dim cMsg As String = ""
                    If SystemData.Master.z_user Then
                        cMsg = "DEVELOPER Msg: " & ex.Message
                    End If
                    Msg.Show("SORRY!" & vbCrLf & cMsg + vbCrLf + "Invalid system file access !" + vbCrLf + vbCrLf + _
                             "Closing the application now." + Space(25), _
                             SystemData.Master.ProductName, _
                             Msg.eMsgBtns.OK, _
                             Msg.eMsgIcon.StopIcon)
                End Try

        End Select

        Return lStatus

    End Function

    ''' <summary>
    ''' Follows the same flow as CryptoDt for both database types. One difference: its SQL Server
    ''' branch decrypts both columns even when they are blank. The other: after re-seeding, it does
    ''' not replace the last date it read, so the call that re-seeds checks against the old cLAST.
    ''' </summary>
    Friend Shared Function CryptoDt_2021_12_05() As Boolean

        Dim lStatus As Boolean = False


        '/*
        'MDB type
        '*/
        Select Case SystemData.Master.SystemDatabaseType

            Case eDataBaseTyp.MDB

                Try

                    If oMDB.IsTableExist(TableName, ConnString) Then

                        Dim cCurDate As String = oLIB.Dates.DTOS(Now)
                        Dim cBuildDate As String = Master.Permit_Dt

                        '/* Date operation formats should be BRITISH    */
                        oLIB.CULTURE.SetBritish()
                        Dim CurDate As Date = oLIB.Dates.Convert.STOD(cCurDate)
                        Dim BuildDate As Date = oLIB.Dates.Convert.STOD(cBuildDate)
                        oLIB.CULTURE.SetDefaultCulture()

                        Dim cCpyDate_cStart_text As String = ""
                        Dim cCpyDate_cLast_text As String = ""
                        Dim cpc_Start_DATE As String = ""
                        Dim cpc_Last_DATE As String = ""
                        Dim LastDate As Date

                        Dim oRd As OleDb.OleDbDataReader
                        oRd = oMDB.Reader("SELECT * FROM " & TableName, ConnString)
                        If oRd.HasRows Then
                            While oRd.Read
                                cCpyDate_cStart_text = oRd("cStart").ToString
                                cCpyDate_cLast_text = oRd("cLast").ToString
                            End While
                        End If

                        cpc_Start_DATE = System.DoDecrypt(cCpyDate_cStart_text.Trim, "")
                        cpc_Last_DATE = System.DoDecrypt(cCpyDate_cLast_text.Trim, "")

                        Dim cTestStartDate As String = C_TESTCODE_DE
                        ' An empty or undecryptable cSTART also differs from the expected value
                        ' and triggers the rewrite.
                        If cpc_Start_DATE <> cTestStartDate Then
                            Save("cSTART", System.DoCrypt(cTestStartDate, ""))
                            If (cCurDate >= cTestStartDate) And (cCurDate <= Master.Permit_Dt) Then
                                Save("cLAST", System.DoCrypt(cCurDate, ""))
                            End If
                            If SystemData.Master.z_user Then
                                MessageBox.Show("re-encrypted the dPERMIT.MDB")
                            End If

                        End If

                        If cpc_Last_DATE.Length > 0 Then
                            oLIB.CULTURE.SetBritish()
                            LastDate = oLIB.Dates.Convert.STOD(cpc_Last_DATE)
                            oLIB.CULTURE.SetDefaultCulture()
                        Else
                            cpc_Last_DATE = ""
                        End If

                        '/*-------------------------------*/
                        '/* 1. Chk system date between    */
                        '/*    st Permission login date */
                        '/* and st Build date(most - to)*/
                        '/*-------------------------------*/

                        If cpc_Last_DATE.Length > 0 And cBuildDate.Length > 0 Then
                            ' Moves cLAST forward only when today is strictly later than the
                            ' stored date and still within the build date.
                            If ((CurDate > LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#)) Then

                                '/*-------------------------------*/
                                '/* 2. System date larger or eq   */
                                '/* first Permission login date  */
                                '/* end lower/equals to Build date*/
                                '/*-------------------------------*/

                                If cCurDate.Length > 0 Then
                                    Save("cLAST", System.DoCrypt(cCurDate.Trim, ""))
                                End If

                            End If
                        End If

                        '/*--------------------------------------------*/
                        '/* 3. System date larger or eq first login    */
                        '/*    date but lower/eq to last login date    */
                        '/*--------------------------------------------*/

                        If (CurDate >= LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#) And (BuildDate <> #12:00:00 AM#) Then
                            lStatus = True
                        End If

                    End If

                Catch ex As Exception

                    Dim cMsg As String = ""
                    If SystemData.Master.z_user Then
                        cMsg = "DEVELOPER Msg: " & ex.Message
                    End If
                    Msg.Show("SORRY!" & vbCrLf & cMsg + vbCrLf + "Invalid system file access !" + vbCrLf + vbCrLf + _
                             "Closing the application now." + Space(25), _
                             SystemData.Master.ProductName, _
                             Msg.eMsgBtns.OK, _
                             Msg.eMsgIcon.StopIcon)
                End Try

                '/*
                'SQLServer type
                '*/
            Case eDataBaseTyp.SQLServer

                Try

                    ' On SQL Server each read of IsValidTable may try to create the table and may
                    ' show messages.
                    Dim lIsTableExist As Boolean = IsValidTable
                    If Not (lIsTableExist) Then
                        lIsTableExist = IsValidTable
                    End If

                    If (lIsTableExist) Then
                        Dim cCurDate As String = oLIB.Dates.DTOS(Now)
                        Dim cBuildDate As String = Master.Permit_Dt

                        '/* Date operation formats should be BRITISH    */
                        oLIB.CULTURE.SetBritish()
                        Dim CurDate As Date = oLIB.Dates.Convert.STOD(cCurDate)
                        Dim BuildDate As Date = oLIB.Dates.Convert.STOD(cBuildDate)
                        oLIB.CULTURE.SetDefaultCulture()

                        Dim cCpyDate_cStart_text As String = ""
                        Dim cCpyDate_cLast_text As String = ""
                        Dim t_cpc_Start_DATE As String = ""
                        Dim t_cpc_Last_DATE As String = ""
                        Dim LastDate As Date

                        Dim oRd As SqlClient.SqlDataReader
                        oRd = oSQL.Reader("SELECT * FROM " & TableName, ConnString)
                        If oRd.HasRows Then
                            While oRd.Read
                                cCpyDate_cStart_text = oRd("cStart").ToString
                                cCpyDate_cLast_text = oRd("cLast").ToString
                            End While
                        End If

                        t_cpc_Start_DATE = System.DoDecrypt(cCpyDate_cStart_text.Trim, "")
                        t_cpc_Last_DATE = System.DoDecrypt(cCpyDate_cLast_text.Trim, "")

                        Dim cTestStartDate As String = C_TESTCODE_DE
                        ' Unlike CryptoDt, this branch does not copy today into t_cpc_Last_DATE
                        ' after writing cLAST.
                        If t_cpc_Start_DATE <> cTestStartDate Then
                            Save("cSTART", System.DoCrypt(cTestStartDate, ""))
                            If (cCurDate >= cTestStartDate) And (cCurDate <= Master.Permit_Dt) Then
                                Save("cLAST", System.DoCrypt(cCurDate, ""))
                            End If
                            If SystemData.Master.z_user Then
                                MessageBox.Show("re-encrypted the Permit.CrptoDt()")
                            End If

                        End If

                        If t_cpc_Last_DATE.Length > 0 Then
                            oLIB.CULTURE.SetBritish()
                            LastDate = oLIB.Dates.Convert.STOD(t_cpc_Last_DATE)
                            oLIB.CULTURE.SetDefaultCulture()
                        Else
                            t_cpc_Last_DATE = ""
                        End If

                        '/*-------------------------------*/
                        '/* 1. Chk system date between    */
                        '/*    st Permission PC date */
                        '/* and st Build date(most - to)*/
                        '/*-------------------------------*/

                        If t_cpc_Last_DATE.Length > 0 And cBuildDate.Length > 0 Then
                            If ((CurDate > LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#)) Then

                                '/*-------------------------------*/
                                '/* 2. System date larger or eq   */
                                '/* first Permission login date  */
                                '/* end lower/equals to Build date*/
                                '/*-------------------------------*/

                                If cCurDate.Length > 0 Then
                                    Save("cLAST", System.DoCrypt(cCurDate.Trim, ""))
                                End If

                            End If
                        End If

                        '/*--------------------------------------------*/
                        '/* 3. System date larger or eq first PC      */
                        '/*    date but lower/eq to last PC    */
                        '/*--------------------------------------------*/

                        If (CurDate >= LastDate) And (CurDate <= BuildDate) And (LastDate <> #12:00:00 AM#) And (BuildDate <> #12:00:00 AM#) Then
                            lStatus = True
                        End If

                    End If

                Catch ex As Exception

                    Dim cMsg As String = ""
                    If SystemData.Master.z_user Then
                        cMsg = "DEVELOPER Msg: " & ex.Message
                    End If
                    Msg.Show("SORRY!" & vbCrLf & cMsg + vbCrLf + "Invalid system file access !" + vbCrLf + vbCrLf + _
                             "Closing the application now." + Space(25), _
                             SystemData.Master.ProductName, _
                             Msg.eMsgBtns.OK, _
                             Msg.eMsgIcon.StopIcon)
                End Try

        End Select

        Return lStatus

    End Function


    ''' <summary>
    ''' Builds the assignment text "field=value", with ToSave wrapping the value, and hands it to
    ''' the UpdateCommand for the configured database type with an empty third argument. On any
    ''' other database type nothing is written.
    ''' </summary>
    Private Shared Sub Save(ByVal cFld As String, ByVal cVal As String)

        Select Case SystemData.Master.SystemDatabaseType

            Case eDataBaseTyp.MDB
                oMDB.Run.UpdateCommand(TableName, cFld & "=" & ToSave(cVal), "", ConnString)

            Case eDataBaseTyp.SQLServer
                oSQL.Run.UpdateCommand(TableName, cFld & "=" & ToSave(cVal), "", ConnString)

        End Select
    End Sub

End Class

End Namespace
