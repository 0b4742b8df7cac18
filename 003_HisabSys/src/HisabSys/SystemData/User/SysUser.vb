' Manages application users stored in one user table, which lives either in an MDB file or on SQL
' Server, and keeps the login state of the running session in Shared fields. Most lookups build
' SQL text and run a scalar count or value query. The backend is chosen by IsServerUsr or
' SystemDatabaseType, and SQL Server calls always go through oSQL.MasterConnString. A login
' normally checks credentials with IsMatchedUSER, which also sets the power flag. After
' SetValidLogin has marked the login valid, SetReadyForCurUSER loads Info and raises the user
' events. Pwd wraps setting, changing and removing a password on top of IsPwdProtected, GetINFO
' and Save_INFO, and AddRemoveRowsForLocalUsers keeps another table's id rows in step with the
' user ids.
Imports HisabSys.SystemData.Master
Imports HisabSys.oLIB.Dialogs

Namespace HisabSys.SystemData.User
''' <summary>
''' Every member is Shared, so the process holds exactly one current user, one login flag and one
''' power flag, whichever form reads them.
''' </summary>
Public Class Master

    ''' <summary>
    ''' Used as user_name when the admin row is seeded; WhereForAdmin repeats the same name as
    ''' literal text, so both must change together or the seeded row will never be found.
    ''' </summary>
    Friend Const ADMIN_USR_NM As String = "admin"

    ''' <summary>
    ''' Changed only through SetValidLogin; while it is False, SetReadyForCurUSER leaves Info, Role
    ''' and PrevUserIDn untouched.
    ''' </summary>
    Private Shared ValidLogin_v As Boolean
    Public Shared ReadOnly Property ValidLogin() As Boolean
        Get
            Return ValidLogin_v
        End Get
    End Property

    ''' <summary>
    ''' The flag is written only when security equals z_code; any other value is ignored silently,
    ''' with no error and no change.
    ''' </summary>
    Friend Shared Sub SetValidLogin(ByVal security As String, ByVal bValidLogin As Boolean)
        If z_code = security Then
            ValidLogin_v = bValidLogin
        End If
    End Sub

    ''' <summary>
    ''' GetUserGroupDesc picks entries by fixed index, and aUsrGroupControl(0) is its fallback, so
    ''' reordering either array changes the returned descriptions.
    ''' </summary>
    Public Shared aUsrGroupControl() As String = {"Invalid", "Operator", "System", "Developer"}
    Public Shared aUsrGroup() As String = {"Operator", "System", "Developer"}
    ''' <summary>
    ''' Passed to GetHelpRowID.Int together with IdField when an id is generated for the MDB admin
    ''' row.
    ''' </summary>
    Public Shared ReadOnly Property GenHelper() As String
        Get
            Return "GenHelper"
        End Get
    End Property

    ''' <summary>
    ''' Several queries below write user_id and user_name as literal text instead of using these
    ''' properties, so renaming a column means changing both places.
    ''' </summary>
    Public Shared ReadOnly Property IdField() As String
        Get
            Return "user_id"
        End Get
    End Property
    Public Shared ReadOnly Property NameField() As String
        Get
            Return "user_name"
        End Get
    End Property

    ''' <summary>
    ''' Maps by enum member, not by numeric value; for example SystemUser returns aUsrGroup(1),
    ''' "System", and InvalidUser or any unlisted value returns "Invalid".
    ''' </summary>
    Public Shared Function GetUserGroupDesc(ByVal eUGRP As eUsrGROUP) As String
        Select Case eUGRP
            Case eUsrGROUP.OperatorUser
                Return aUsrGroup(0)
            Case eUsrGROUP.SystemUser
                Return aUsrGroup(1)
            Case eUsrGROUP.DeveloperUser
                Return aUsrGroup(2)
            Case Else
                Return aUsrGroupControl(0)
        End Select
    End Function

    ''' <summary>
    ''' Lazy check. Once True, the result is cached for the rest of the process. While it is False,
    ''' every read queries again and tries InsertAdminUser, so reading this property can write to
    ''' the user table.
    ''' </summary>
    Public Shared ReadOnly Property IsAdminUserPresent() As Boolean
        Get
            If Not isAdminUserPresent_v Then
                isAdminUserPresent_v = chkAdminUserPresent()
                If Not isAdminUserPresent_v Then ' create admin user
                    InsertAdminUser()
                    ' Re-checked after the insert, so the property turns True only when the new
                    ' row really satisfies WhereForAdmin.
                    isAdminUserPresent_v = chkAdminUserPresent()
                End If
            End If
            Return isAdminUserPresent_v
        End Get
    End Property
    Private Shared isAdminUserPresent_v As Boolean
    ''' <summary>
    ''' Requires the count to be exactly 1, so two rows matching WhereForAdmin count as absent, just
    ''' as an invalid user table does.
    ''' </summary>
    Private Shared Function chkAdminUserPresent() As Boolean
        If IsValidUserTable Then

            Dim bPresent As Boolean = False
            Dim cSQL As String = "SELECT count(" & IdField & ") FROM " _
                & UserData.TableName _
                & " WHERE " & WhereForAdmin
            ' SQL Server goes through the master connection string, while MDB uses the user
            ' table's own connection string; the same split is used throughout the class.
            If IsServerUsr Then
                bPresent = (HisabSys.DataMaster.oSQL.Run.Scalar(cSQL, HisabSys.DataMaster.oSQL.MasterConnString) = 1)
            Else ' MDB
                bPresent = (HisabSys.DataMaster.oMDB.Run.Scalar(cSQL, Master.UserData.ConnString) = 1)
            End If
            Return bPresent
        End If
        Return False
    End Function

    ''' <summary>
    ''' Seeds the admin row. If both a char_id of cCharID and a user_id of 1 already exist (not
    ''' necessarily in the same row) but chkAdminUserPresent still failed, it only shows a stop
    ''' message and changes nothing.
    ''' </summary>
    Private Shared Sub InsertAdminUser()
        Dim cConString As String = UserData.ConnString
        Const cCharID As String = "001"
        ' Must equal the user_gr value in WhereForAdmin, otherwise the inserted row never
        ' satisfies chkAdminUserPresent.
        Const nUsrGRoup As Integer = 2
        Const cPwd As String = "manager"
        If IsValidUserTable Then
            If IsServerUsr Then
                cConString = HisabSys.DataMaster.oSQL.MasterConnString
                ' Both lookups must succeed for the message. If only one of char_id or user_id is
                ' present, the code falls through to the else branch and rebuilds the table.
                If oLIB.DataManage.IsFieldValuePresent(cCharID, "char_id" _
                                       , UserData.TableName, cConString, eDataBaseTyp.SQLServer) _
                   AndAlso _
                  oLIB.DataManage.IsFieldValuePresent(1, "user_id" _
                                      , UserData.TableName, cConString, eDataBaseTyp.SQLServer) Then
                    oLIB.Msg.Show("The admin user is present" & vbCrLf _
                            & "with mismatched information." & vbCrLf & vbCrLf _
                            & "Rectify it manually first.", "ADMIN USER CREATION" _
                            , oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Else
                    Const nUsrID As Integer = 1
                    ' Clear all user table and reset the AutoNumber
                    '--------------------------------------------
                    Dim cTable As String = UserData.TableName
                    Dim cFields As String = ""
                    Dim cVals As String = ""
                    Dim cSQL As String = ""
                    ' Deletes every row in the user table, not just a faulty admin, so on SQL
                    ' Server the admin is afterwards the only user.
                    cSQL = HisabSys.DataMaster.ScriptsAll.DeleteCommand(cTable, "")
                    HisabSys.DataMaster.oSQL.DDL.Run(cSQL, cConString, -100)
                    ' Runs after the delete so the identity column restarts before the admin
                    ' insert. WhereForAdmin needs the new row's user_id to be 1.
                    cSQL = "DBCC CHECKIDENT('" & cTable & "',RESEED,0)"
                    HisabSys.DataMaster.oSQL.DDL.Run(cSQL, cConString, -100)
                    '--------------------------------------------
                    Dim cCharIDstr As String = oLIB.Strings.ToPaddedID(nUsrID, 3, "", "0")
                    ' user_id is left out here because the SQL Server identity column supplies it;
                    ' the MDB branch passes it explicitly.
                    cFields = "char_id, user_gr, user_name, pass, hGUID"
                    cVals = oLIB.Strings.ToSave(cCharIDstr.ToString) + "," _
                        + nUsrGRoup.ToString + "," _
                        + oLIB.Strings.ToSave(ADMIN_USR_NM) + "," _
                        + oLIB.Strings.ToSave(cPwd) + "," _
                        + oLIB.Strings.ToSave(oLIB.Maintenance.genGUID.ToString)
                    HisabSys.DataMaster.oSQL.Run.InsertCommand(cTable, cFields, cVals, cConString)
                End If
            Else ' MDB
                ' The MDB branch does not clear the table; it relies on a generated id instead.
                If oLIB.DataManage.IsFieldValuePresent(cCharID, "char_id" _
                                       , UserData.TableName, cConString) _
                   AndAlso _
                  oLIB.DataManage.IsFieldValuePresent(1, "user_id" _
                                      , UserData.TableName, cConString) Then
                    oLIB.Msg.Show("The admin user is present" & vbCrLf _
                            & "with mismatched information." & vbCrLf & vbCrLf _
                            & "Rectify it manually first.", "ADMIN USER CREATION" _
                            , oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Else
                    ' Both user_id and char_id come from nID, so the row satisfies WhereForAdmin
                    ' only when nID is 1.
                    Dim nID As Integer = HisabSys.DataMaster.GenID.GetHelpRowID.Int(eDataBaseTyp.MDB, GenHelper, IdField, cConString)
                    ' A non-positive id inserts nothing and reports nothing, so IsAdminUserPresent
                    ' stays False and tries again on its next read.
                    If nID > 0 Then
                        Dim cTable As String = UserData.TableName
                        Dim cFields As String = ""
                        Dim cVals As String = ""
                        Dim cCharIDstr As String = oLIB.Strings.ToPaddedID(nID, 3, "", "0")
                        cFields = "user_id, char_id, user_gr, user_name, pass, hGUID"
                        cVals = nID.ToString + "," _
                            + oLIB.Strings.ToSave(cCharIDstr.ToString) + "," _
                            + nUsrGRoup.ToString + "," _
                            + oLIB.Strings.ToSave(ADMIN_USR_NM) + "," _
                            + oLIB.Strings.ToSave(cPwd) + "," _
                            + oLIB.Strings.ToSave(oLIB.Maintenance.genGUID.ToString)
                        HisabSys.DataMaster.oMDB.Run.InsertCommand(cTable, cFields, cVals, cConString)
                    End If
                End If
            End If 'End If SQLServer
        End If 'end if isValidUserTable
    End Sub
    ''' <summary>
    ''' All four columns must match at once; a row with the right name but a different group or id
    ''' is not treated as the admin.
    ''' </summary>
    Private Shared ReadOnly WhereForAdmin As String = " (user_id = 1 AND char_id = '001' AND user_name = 'admin' AND user_gr = 2) "
    ''' <summary>
    ''' Counts other rows with the same name but a different char_id, so saving an existing user
    ''' under its own name is not a duplicate. If the user table is invalid, the result is False.
    ''' </summary>
    Public Shared Function IsDuplicateUser(ByVal cUser As String _
                            , ByVal cUserId As String) As Boolean
        Dim bDuplicate As Boolean = False
        If IsValidUserTable Then
            Dim cSQL As String = ""
            cSQL = "SELECT count(" & NameField & ") FROM " _
                & UserData.TableName _
                & " WHERE user_name=" & oLIB.Strings.ToSave(cUser) _
                & "AND char_id<>" & oLIB.Strings.ToSave(cUserId)
            If IsServerUsr Then
                bDuplicate = (HisabSys.DataMaster.oSQL.Run.Scalar(cSQL, HisabSys.DataMaster.oSQL.MasterConnString) > 0)
            Else ' MDB
                bDuplicate = (HisabSys.DataMaster.oMDB.Run.Scalar(cSQL, Master.UserData.ConnString) > 0)
            End If
        End If
        Return bDuplicate
    End Function


    ''' <summary>
    ''' Developer logins never query the table. They match when cPwd equals z_PowerCode, or whenever
    ''' z_user is set, and cUsr is ignored. Other groups need exactly one row with the same name,
    ''' password and group. On a match the power flag is recomputed; on failure it keeps its
    ''' previous value.
    ''' </summary>
    Public Shared Function IsMatchedUSER(ByVal cUsr As String _
                                         , ByVal cPwd As String _
                                         , ByVal nGrp As eUsrGROUP) As Boolean
        Dim bMatched As Boolean = False
        If Not IsValidUserTable Then
            bMatched = False
        Else
            ' This path never looks at cUsr, so any user name passes for the developer group.
            If nGrp = eUsrGROUP.DeveloperUser Then 'for user group developer..
                If cPwd = SystemData.Master.z_PowerCode Then
                    bMatched = True
                End If
                If z_user AndAlso Not bMatched Then
                    bMatched = True
                    HisabStatusBar.SetMsgText("Relax! Due to ZUser you get this entry.", False)
                End If
            Else 'for user group listed in dialog 'operator' or 'system'
                Dim cSQL As String = ""
                cSQL = "SELECT COUNT(user_name) FROM " _
                    & UserData.TableName _
                    & " WHERE user_name=" & oLIB.Strings.ToSave(cUsr) _
                    & " AND pass=" & oLIB.Strings.ToSave(cPwd) _
                    & " AND user_gr=" & Val(nGrp).ToString

                If IsServerUsr Then
                    bMatched = (HisabSys.DataMaster.oSQL.Run.Scalar(cSQL, HisabSys.DataMaster.oSQL.MasterConnString) = 1)
                Else ' MDB
                    bMatched = (HisabSys.DataMaster.oMDB.Run.Scalar(cSQL, Master.UserData.ConnString) = 1)
                End If
            End If
        End If
        ' For the developer group both routes to a match also make the power flag True; every
        ' other group resets it to False.
        If bMatched Then
            IsPowerUser_v = False
            If nGrp = eUsrGROUP.DeveloperUser Then 'for user group developer..
                IsPowerUser_v = (cPwd = SystemData.Master.z_PowerCode)
                If z_user AndAlso Not IsPowerUser Then 'Z_user
                    IsPowerUser_v = True
                End If
            End If
        End If
        Return bMatched
    End Function

    ''' <summary>
    ''' Checks name and password in any group. Unlike the three-argument overload, it has no
    ''' developer shortcut and leaves IsPowerUser unchanged.
    ''' </summary>
    Public Shared Function IsMatchedUSER(ByVal cUsr As String _
                                         , ByVal cPwd As String) As Boolean
        Dim bMatched As Boolean = False
        If Not IsValidUserTable Then
            bMatched = False
        Else
            Dim cSQL As String = ""
            cSQL = "SELECT COUNT(user_name) FROM " _
                & UserData.TableName _
                & " WHERE user_name=" & oLIB.Strings.ToSave(cUsr) _
                & " AND pass=" & oLIB.Strings.ToSave(cPwd)

            If IsServerUsr Then
                bMatched = (HisabSys.DataMaster.oSQL.Run.Scalar(cSQL, HisabSys.DataMaster.oSQL.MasterConnString) = 1)
            Else ' MDB
                bMatched = (HisabSys.DataMaster.oMDB.Run.Scalar(cSQL, Master.UserData.ConnString) = 1)
            End If
        End If
        Return bMatched
    End Function

    ''' <summary>
    ''' Gets a User's attribute 
    ''' </summary>
    Friend Shared Function GetINFO(ByVal cUsr As String _
                     , ByVal infoTyp As eUsrInfoTYP) As Object
        ' Returns the chosen column as trimmed text. An unknown info type gives "", and a database
        ' type other than MDB or SQL Server leaves the result Nothing. The backend comes from
        ' SystemDatabaseType, not IsServerUsr.
        Dim retval As Object = Nothing
        Dim cWhere As String = ""
        ' cWhere already carries the table name, so each SELECT below is completed by appending it
        ' after FROM. Only this lookup trims the user name; the other queries in this class use
        ' the name as given.
        cWhere = UserData.TableName _
            & " WHERE user_name=" & oLIB.Strings.ToSave(cUsr.ToString.Trim)
        Dim cSQL As String = ""
        Select Case infoTyp
            Case eUsrInfoTYP.UsrGroup
                cSQL = "SELECT user_gr FROM " & cWhere
            Case eUsrInfoTYP.UsrIDn
                cSQL = "SELECT user_id FROM " & cWhere
            Case eUsrInfoTYP.UsrIDc
                cSQL = "SELECT char_id FROM " & cWhere
            Case eUsrInfoTYP.UsrGUID
                cSQL = "SELECT hguid FROM " & cWhere
            Case eUsrInfoTYP.Pwd
                cSQL = "SELECT pass FROM " & cWhere
            Case Else
                retval = ""
        End Select
        If cSQL.Length > 0 Then
            If SystemDatabaseType = eDataBaseTyp.MDB Then
                retval = (HisabSys.DataMaster.oMDB.Run.Scalar(cSQL, Master.UserData.ConnString)).ToString.Trim
            ElseIf SystemDatabaseType = eDataBaseTyp.SQLServer Then
                retval = (HisabSys.DataMaster.oSQL.Run.Scalar(cSQL, HisabSys.DataMaster.oSQL.MasterConnString)).ToString.Trim
            End If
        Else
            retval = ""
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Public entry point that refuses the Pwd type and returns Nothing after a message; code
    ''' inside the assembly reads the password through the Friend GetINFO instead.
    ''' </summary>
    Public Shared Function GetUsrINFO(ByVal cUsr As String _
                     , ByVal infoTyp As eUsrInfoTYP) As Object
        Dim retval As Object = Nothing
        If infoTyp = eUsrInfoTYP.Pwd Then
            MessageBox.Show("Sorry! Needs authorized access to get pwd.")
            Return retval
        End If
        retval = Master.GetINFO(cUsr, infoTyp)
        Return retval
    End Function

    ''' <summary>
    ''' Looks up the name by numeric id and trims it. When SystemDatabaseType is neither MDB nor SQL
    ''' Server, it returns Nothing.
    ''' </summary>
    Public Shared Function GetUsrName(ByVal nUsrId As Integer) As String
        Dim retval As String = Nothing
        Dim cSQL As String = ""
        cSQL = "SELECT " + NameField + " FROM "

        cSQL += UserData.TableName _
            + " WHERE " + IdField + "=" + nUsrId.ToString
        If cSQL.Length > 0 Then
            If SystemDatabaseType = eDataBaseTyp.MDB Then
                retval = (HisabSys.DataMaster.oMDB.Run.Scalar(cSQL, Master.UserData.ConnString)).ToString.Trim
            ElseIf SystemDatabaseType = eDataBaseTyp.SQLServer Then
                retval = (HisabSys.DataMaster.oSQL.Run.Scalar(cSQL, HisabSys.DataMaster.oSQL.MasterConnString)).ToString.Trim
            End If
        Else
            retval = ""
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Builds a new sRole on every call and does not touch the cached Role.
    ''' </summary>
    Public Shared Function GetUsrRole(ByVal usrNm As String) As sRole
        Dim sUsrRole As sRole = New sRole(usrNm)
        Return sUsrRole
    End Function
    ''' <summary>
    ''' Replaced only by SetReadyForCurUSER when the user id changes, and always with an sRole built
    ''' from an empty name.
    ''' </summary>
    Private Shared Role_v As sRole
    Public Shared ReadOnly Property Role() As sRole
        Get
            Return Master.Role_v
        End Get
    End Property


    ''' <summary>
    ''' TableName and ConnString used by every query in this class come from this shared object.
    ''' </summary>
    Public Shared ReadOnly Property UserData() As tSysData
        Get
            Return SystemData.Master.UserData
        End Get
    End Property
    Public Shared ReadOnly Property Info() As sUser
        Get
            Return Info_v
        End Get
    End Property

    ''' <summary>
    ''' A single instance created once and refilled in place by SetValues; CurUserIDn, CurUserGroup
    ''' and CurUserName all read from it.
    ''' </summary>
    Private Shared Info_v As New sUser
    ''' <summary>
    ''' Returns whatever SetUserEnteredPwd last stored, with a DBNull value turned into an empty
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property UserEnteredPwd() As String
        Get
            If IsDBNull(UserEnteredPwd_v) Then
                UserEnteredPwd_v = ""
            End If
            Return UserEnteredPwd_v
        End Get
    End Property
    Private Shared UserEnteredPwd_v As String
    Friend Shared WriteOnly Property SetUserEnteredPwd As String
        Set(ByVal value As String)
            UserEnteredPwd_v = value
        End Set
    End Property

    Public Shared ReadOnly Property PrevUserIDn() As Integer
        Get
            Return PrevUserIDn_v
        End Get
    End Property
    ''' <summary>
    ''' Stays -1 until the first valid SetReadyForCurUSER. After that it holds the id that was
    ''' current before the latest call, so it equals CurUserIDn when the same user logs in again.
    ''' </summary>
    Private Shared PrevUserIDn_v As Integer = -1 'officially unchanged

    ''' <summary>
    ''' Written only by the three-argument IsMatchedUSER, and only when that call matches.
    ''' </summary>
    Private Shared IsPowerUser_v As Boolean = False
    Public Shared ReadOnly Property CurUserIDn() As Integer
        Get
            Return Info.nID
        End Get
    End Property
    Public Shared ReadOnly Property CurUserGroup() As eUsrGROUP
        Get
            Return Info.Group
        End Get
    End Property
    Public Shared ReadOnly Property CurUserName() As String
        Get
            Return Info.Name
        End Get
    End Property
    
    Public Shared ReadOnly Property IsPowerUser() As Boolean
        Get

            Return IsPowerUser_v

        End Get
    End Property
    ''' <summary>
    ''' An empty name returns False without a query. Otherwise the user counts as protected when the
    ''' stored password, trimmed, is not empty, so a password made only of spaces counts as no
    ''' password.
    ''' </summary>
    Public Shared Function IsPwdProtected(ByVal cUser As String) As Boolean
        Dim retval As Boolean = False ' unprotected
        If cUser <> "" Then ' a real user
            retval = (Master.GetINFO(cUser, eUsrInfoTYP.Pwd).ToString.Trim <> "") ' protected if pwd not "" 
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Users without a password always match. For a protected user, an empty cPwdByUsr opens the
    ''' MatchPwd dialog against the stored password; any other value is compared directly with the
    ''' stored, trimmed password.
    ''' </summary>
    Public Shared Function IsPwdMatched(ByVal cUser As String _
                                        , ByVal cPwdByUsr As String) As Boolean
        Dim bMatched As Boolean = False
        Dim cPwd As String = ""
        If IsPwdProtected(cUser) Then
            cPwd = Master.GetINFO(cUser, eUsrInfoTYP.Pwd)
            If cPwdByUsr = "" Then
                bMatched = (oLIB.Dialogs.Pwd.MatchPwd(cPwd) = Windows.Forms.DialogResult.OK)
            Else
                bMatched = (cPwdByUsr.ToString = cPwd)
            End If
        Else
            bMatched = True
        End If
        Return bMatched
    End Function

    ''' <summary>
    ''' Updates one column, named by cFld and inserted as given, on every row with this user_name.
    ''' Success means at least one row was affected. An empty user, a MySQL system database or an
    ''' exception all return False.
    ''' </summary>
    Friend Shared Function Save_INFO(ByVal cUser As String _
                                      , ByVal cFld As String _
                                      , ByVal cVal As String) As Boolean
        Dim bSaved As Boolean = False
        If cUser <> "" Then

            '----------------------
            ' *** INFO FROM USER ONLY
            Dim cFields As String
            cFields = cFld & "=" & oLIB.Strings.ToSave(cVal)
            Dim cWhere As String = " user_name=" & oLIB.Strings.ToSave(cUser)
            Dim nEff As Integer = -1
            Try
                Select Case SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        ' UpdateCommand returns the number of affected rows, which bSaved tests;
                        ' nEff keeps -1 for the MySQL case, which has no update.
                        nEff = HisabSys.DataMaster.oMDB.Run.UpdateCommand(UserData.TableName, cFields, cWhere, Master.UserData.ConnString)
                    Case eDataBaseTyp.SQLServer
                        nEff = HisabSys.DataMaster.oSQL.Run.UpdateCommand(UserData.TableName, cFields, cWhere, HisabSys.DataMaster.oSQL.MasterConnString)
                    Case eDataBaseTyp.MySQL
                        ' ignore
                End Select

                bSaved = (nEff > 0)
            Catch ex As Exception
                ' The exception text is added to the message only when z_user is set; otherwise
                ' only the generic text appears.
                MsgBox(("Update failed" & Space(25) & vbCr) _
                       + IIf(z_user, ex.Message, ""), MsgBoxStyle.Critical, SystemData.Master.ProductName)
            Finally
            End Try
        End If
        Return bSaved
    End Function

    Public Shared ReadOnly Property UsrGroupByNameDescription() As String
        Get
            ' Nested IIf maps the group to text, and any group other than Invalid, Operator or
            ' System shows as "Developer". For example, a System user "abc" without power gives
            ' "System / abc", and an invalid group gives " / abc".
            Dim uGrp As String = IIf(Master.CurUserGroup = eUsrGROUP.InvalidUser, "" _
                                     , IIf(Master.CurUserGroup = eUsrGROUP.OperatorUser, "Operator" _
                                           , IIf(Master.CurUserGroup = eUsrGROUP.SystemUser, "System", "Developer")))
            Dim uNm As String = Master.CurUserName
            Dim cStrDesc As String = uGrp + " / " + uNm + IIf(Master.IsPowerUser, " [Power]", "")
            Return cStrDesc
        End Get
    End Property

    ''' <summary>
    ''' Does nothing unless ValidLogin is True, and in every case returns CurUserGroup, which is the
    ''' previous user's group when the login is not valid. Change work (status label, OnUserChanged,
    ''' Role reset) runs only when the id differs from the previous one. OnAfterLogIn fires on every
    ''' valid call, including a repeat login by the same user.
    ''' </summary>
    Friend Shared Function SetReadyForCurUSER(ByVal cUser As String, ByVal cPwd As String) As eUsrGROUP
        If ValidLogin Then
            PrevUserIDn_v = Master.CurUserIDn
            ' PrevUserIDn_v must be captured before this line, because SetValues overwrites the id
            ' that CurUserIDn reads.
            Info_v.SetValues(cUser)
            If Info.nID <> PrevUserIDn Then
                If Not HisabStatusBar.LabelUsrDesc Is Nothing Then
                    HisabStatusBar.LabelUsrDesc.Text = UsrGroupByNameDescription
                End If
                SystemEvents.OnUserChanged()
                Role_v = New sRole("")
            End If
            ' a user has now definitely matched 
            SystemEvents.OnAfterLogIn()
        Else
        End If
        Return CurUserGroup
    End Function

    ''' <summary>
    ''' The user is present only when exactly one row has this name. Unlike the other lookups, this
    ''' one also supports MySQL and sends it the user table's connection string.
    ''' </summary>
    Public Shared Function IsUserPresent(ByVal usrNm As String) As Boolean
        Dim bPresent As Boolean = False
        Dim cSQL As String = ""
        Dim cFldNm As String = Master.NameField
        If IsEmpty(cFldNm) Then
            cFldNm = "user_name"
        End If
        cSQL = "SELECT COUNT(" & cFldNm & ") FROM " & vbCrLf
        cSQL += Master.UserData.TableName + vbCrLf
        cSQL += " WHERE " & cFldNm & "=" & oLIB.Strings.ToSave(usrNm)
        Select Case HisabSys.SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                bPresent = (HisabSys.DataMaster.oMDB.Run.Scalar(cSQL, Master.UserData.ConnString) = 1)
            Case eDataBaseTyp.SQLServer
                bPresent = (HisabSys.DataMaster.oSQL.Run.Scalar(cSQL, HisabSys.DataMaster.oSQL.MasterConnString) = 1)
            Case eDataBaseTyp.MySQL
                bPresent = (HisabSys.DataMaster.oMySQL.Run.Scalar(cSQL, Master.UserData.ConnString) = 1)
        End Select
        Return bPresent
    End Function
    ''' <summary>
    ''' This one ADDs / REMOVEs extra tables rows in LOCALUSERS registered with the SERVERUSERS login
    ''' If you delete a user detail, related table rows also get deleted in every local user tables
    ''' </summary>
    Public Shared Sub AddRemoveRowsForLocalUsers(ByVal TableNm As String _
                                     , ByVal FieldId As String _
                                     , ByVal eConString As eConnString _
                                     , Optional ByVal bInServer As Boolean = False)
        ' Resolves the connection string from the enum and hands the work to the string overload.
        Dim conString As String = oLIB.GetConnString(eConString)
        AddRemoveRowsForLocalUsers(TableNm, FieldId, conString, bInServer)
    End Sub
    ''' <summary>
    ''' This one ADDs / REMOVEs extra tables rows in LOCALUSERS registered with the SERVERUSERS login
    ''' If you delete a user detail, related table rows also get deleted in every local user tables
    ''' </summary>
    Public Shared Sub AddRemoveRowsForLocalUsers(ByVal TableNm As String _
                         , ByVal FieldId As String _
                         , ByVal conString As String _
                         , Optional ByVal bInServer As Boolean = False)
        ' Does nothing unless table name, field name and connection string are all non-empty. It
        ' builds two comma lists: every user id in id order, and every FieldId value of the target
        ' table. If the lists are identical, nothing is written.
        If TableNm.Length > 0 _
            AndAlso FieldId.Length > 0 _
            AndAlso conString.Length > 0 Then
            Dim cUids_Fld As String = ""
            Dim cRows_Fld As String = ""
            Dim cSQL As String = ""
            cSQL = "SELECT " & IdField & " FROM " & UserData.TableName _
                & " ORDER BY " & IdField
            Select Case SystemDatabaseType
                Case eDataBaseTyp.MDB
                    Dim rdr_Uids As OleDb.OleDbDataReader = HisabSys.DataMaster.oMDB.Reader(cSQL, UserData.ConnString)
                    If rdr_Uids.HasRows Then
                        Do While rdr_Uids.Read
                            cUids_Fld += IIf(cUids_Fld.Length > 0, ",", "") + rdr_Uids(IdField).ToString.Trim
                        Loop
                    End If
                    rdr_Uids.Close()
                Case eDataBaseTyp.SQLServer
                    Dim rdr_Uids As SqlClient.SqlDataReader = HisabSys.DataMaster.oSQL.Reader(cSQL, HisabSys.DataMaster.oSQL.MasterConnString)
                    If rdr_Uids.HasRows Then
                        Do While rdr_Uids.Read
                            cUids_Fld += IIf(cUids_Fld.Length > 0, ",", "") + rdr_Uids(IdField).ToString.Trim
                        Loop
                    End If
                    rdr_Uids.Close()
                Case eDataBaseTyp.MySQL
                    ' ignore
            End Select
            cSQL = "SELECT " & FieldId & " FROM " & TableNm _
                & " ORDER BY " & FieldId
            ' When bInServer is False, the target table is always read and written through OleDb,
            ' whatever the system database type; only bInServer True follows SystemDatabaseType.
            If bInServer = False Then

                Dim rdr_Rows As OleDb.OleDbDataReader = HisabSys.DataMaster.oMDB.Reader(cSQL, conString)
                If rdr_Rows.HasRows Then
                    Do While rdr_Rows.Read
                        cRows_Fld += IIf(cRows_Fld.Length > 0, ",", "") + rdr_Rows(FieldId).ToString.Trim
                    Loop
                End If
                rdr_Rows.Close()
            Else
                Select Case SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        Dim rdr_Rows As OleDb.OleDbDataReader = HisabSys.DataMaster.oMDB.Reader(cSQL, conString)
                        If rdr_Rows.HasRows Then
                            Do While rdr_Rows.Read
                                cRows_Fld += IIf(cRows_Fld.Length > 0, ",", "") + rdr_Rows(FieldId).ToString.Trim
                            Loop
                        End If
                        rdr_Rows.Close()
                    Case eDataBaseTyp.SQLServer
                        Dim rdr_Rows As SqlClient.SqlDataReader = HisabSys.DataMaster.oSQL.Reader(cSQL, conString)
                        If rdr_Rows.HasRows Then
                            Do While rdr_Rows.Read
                                cRows_Fld += IIf(cRows_Fld.Length > 0, ",", "") + rdr_Rows(FieldId).ToString.Trim
                            Loop
                        End If
                        rdr_Rows.Close()
                    Case eDataBaseTyp.MySQL
                        ' ignore
                End Select

            End If

            ' The comparison is on whole strings, so the sets are diffed only when the lists
            ' differ in content or order. Example: user ids "1,2,3" and table values "2,4" give
            ' cAdd "1,3" and cDel "4".
            If cUids_Fld <> cRows_Fld Then
                Dim cAdd As String = ""
                Dim cDel As String = ""
                '-------------------------------
                ' get the add string
                Dim cArr() As String = cUids_Fld.Split(",")
                Dim nUbnd As Integer = UBound(cArr)
                For i As Integer = 0 To nUbnd
                    If oLIB.VFP.IsInList(cArr(i).ToString, cRows_Fld) Then
                        ' do nothing
                    Else
                        cAdd += IIf(cAdd.Length > 0, ",", "") + _
                            cArr(i).ToString.Trim
                    End If
                Next
                '-------------------------------
                ' get the rem string 
                cArr = cRows_Fld.Split(",")
                nUbnd = UBound(cArr)
                For i As Integer = 0 To nUbnd
                    If oLIB.VFP.IsInList(cArr(i).ToString, cUids_Fld) Then
                        ' do nothing
                    Else
                        cDel += IIf(cDel.Length > 0, ",", "") + _
                            cArr(i).ToString.Trim
                    End If
                Next
                '-------------------------------
                ' updation start from here
                If cAdd.Length > 0 Then
                    cArr = cAdd.Split(",")
                    nUbnd = UBound(cArr)
                    For i As Integer = 0 To nUbnd
                        ' Values of 1 or less are never inserted, so in the example above only 3
                        ' gets a new row while 1 is skipped. Deletions have no such limit.
                        If Val(cArr(i).ToString) > 1 Then
                            ' add more row with UserId in other tables
                            cSQL = "INSERT INTO " & TableNm _
                                & " (" + FieldId + ")" _
                                + " VALUES(" + cArr(i).ToString + ") "
                            If Not bInServer Then
                                HisabSys.DataMaster.oMDB.Run.InsertCommand(cSQL, conString)
                            Else
                                Select Case SystemDatabaseType
                                    Case eDataBaseTyp.MDB
                                        HisabSys.DataMaster.oMDB.Run.InsertCommand(cSQL, conString)
                                    Case eDataBaseTyp.SQLServer
                                        HisabSys.DataMaster.oSQL.Run.InsertCommand(cSQL, conString)
                                    Case eDataBaseTyp.MySQL
                                        ' ignore
                                End Select

                            End If
                        End If
                    Next
                End If
                If cDel.Length > 0 Then
                    cArr = cDel.Split(",")
                    nUbnd = UBound(cArr)
                    For i As Integer = 0 To nUbnd
                        ' delete rows with missing UserId in other tables
                        cSQL = "DELETE FROM " & TableNm _
                                & " WHERE " + FieldId + " = " + cArr(i).ToString
                        If Not bInServer Then
                            HisabSys.DataMaster.oMDB.Run.DeleteCommand(cSQL, conString)
                        Else
                            Select Case SystemDatabaseType
                                Case eDataBaseTyp.MDB
                                    HisabSys.DataMaster.oMDB.Run.DeleteCommand(cSQL, conString)
                                Case eDataBaseTyp.SQLServer
                                    HisabSys.DataMaster.oSQL.Run.DeleteCommand(cSQL, conString)
                                Case eDataBaseTyp.MySQL
                                    ' ignore
                            End Select

                        End If
                    Next
                End If
            End If
        End If
    End Sub

End Class
''' <summary>
''' Password operations for one named user, built on Master's lookup, match and save helpers.
''' </summary>
Public Class Pwd

    ''' <summary>
    ''' Checks and returns valid matched password info
    ''' </summary>
    Public Shared Function IsMatched(ByVal cUser As String _
                                     , ByVal cPwdByUsr As String) As Boolean
        ' Never prompts. For a protected user an empty cPwdByUsr is compared with a stored
        ' non-empty password and fails, while IsMatchedDialog would open a dialog in that case.
        Dim bMatched As Boolean = False
        Dim cPwd As String = ""
        If Master.IsPwdProtected(cUser) Then
            cPwd = Master.GetINFO(cUser, eUsrInfoTYP.Pwd)
            bMatched = (cPwdByUsr.ToString = cPwd)
        Else
            bMatched = True
        End If
        Return bMatched
    End Function

    ''' <summary>
    ''' Checks and returns valid, matched password info
    ''' </summary>
    Public Shared Function IsMatchedDialog(ByVal cUser As String _
                                    , ByVal cPwdByUsr As String) As Boolean
        Dim bMatched As Boolean = Master.IsPwdMatched(cUser, cPwdByUsr)
        Return bMatched
    End Function

    ''' <summary>
    ''' Only applies to users with no current password. An empty cPwd opens the TypePwd prompt, and
    ''' if that also yields "" nothing is saved and the result is False.
    ''' </summary>
    Public Shared Function SetNew(ByVal cUser As String _
                                  , ByVal cPwd As String) As Boolean
        Dim bSet As Boolean = False
        If Not Master.IsPwdProtected(cUser) Then
            If cPwd = "" Then
                cPwd = oLIB.Dialogs.Pwd.TypePwd()
            End If
            If cPwd <> "" Then ' user has given a password
                bSet = Master.Save_INFO(cUser, "pass", cPwd)
                If bSet Then
                    HisabStatusBar.SetMsgText("Password sets successfully", False)
                End If
            End If
        End If
        Return bSet
    End Function

    ''' <summary>
    ''' Here cPwd is the new password, and this method never checks the old one. The new value is
    ''' saved only when it differs from the stored one, so re-entering the current password returns
    ''' False without writing.
    ''' </summary>
    Public Shared Function ChangeIt(ByVal cUser As String _
                                                , ByVal cPwd As String) As Boolean
        Dim bChanged As Boolean = False
        If Master.IsPwdProtected(cUser) Then
            If cPwd = "" Then
                cPwd = oLIB.Dialogs.Pwd.TypePwd() ' new pwd
            End If
            If cPwd <> "" Then
                ' cPwd is never empty at this point, so IsPwdMatched compares directly and opens
                ' no dialog.
                If Not Master.IsPwdMatched(cUser, cPwd) Then ' new != old
                    ' active pwd to be changed
                    bChanged = Master.Save_INFO(cUser, "pass", cPwd)
                    If bChanged Then
                        HisabStatusBar.SetMsgText("Password changes successfully", False)
                    End If
                Else
                End If
            End If
        End If
        Return bChanged
    End Function

    ''' <summary>
    ''' The given password must match the current one, with an empty value opening the match dialog.
    ''' A user without a password always matches and is still asked to confirm. Saving an empty pass
    ''' makes IsPwdProtected False from then on.
    ''' </summary>
    Public Shared Function RemoveIt(ByVal cUser As String _
                                  , ByVal cPwd As String) As Boolean
        Dim bRemoved As Boolean = False
        If Master.IsPwdMatched(cUser, cPwd) Then
            ' Button2 makes No the default answer, so pressing Enter keeps the password.
            If MessageBox.Show("Are you sure to remove user's password ?" & Space(15) _
                               , "USER PASSWORD" _
                               , MessageBoxButtons.YesNo _
                               , MessageBoxIcon.Question _
                               , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                bRemoved = Master.Save_INFO(cUser, "pass", "")
                If bRemoved Then
                    HisabStatusBar.SetMsgText("Password removes successfully", False)
                End If
            End If
        End If
        Return bRemoved
    End Function
End Class
End Namespace
