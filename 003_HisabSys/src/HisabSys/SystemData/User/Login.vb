Namespace HisabSys.SystemData.User

    Public Class Login

        Public Shared Function Show(ByVal cUser As String) As Boolean
            'FIRSTLY :
            '  check if user can log-in HisabSys without password - returns true
            'SECONDLY 
            '  ask user to type a valid password & return true if correct password is typed
            '
            If Options.SupportLogin = False Then Return True
            '
            Dim cPwd As String = ""
            Dim usrGp As eUsrGROUP = eUsrGROUP.InvalidUser
            '
            Dim IsValidUser As Boolean = False
            '
            If ModuleSystem.IsEmpty(cUser) Then   ' is NOTHING/EMPTY/BLANK typed
                '
                ' you have nothing to LOGIN with.
                ' but you can still allow to ENTER HisabSys(if no pwd has been set ABOVE)
                '  or you can ask "pwd" to validate your USER status   - lets show the "LOGIN" form
                '
                Dim luSrMem() As String = {"", "", "-1"}
                luSrMem = LoginDIALOG()
                cUser = luSrMem(0)
                cPwd = luSrMem(1)
                usrGp = Val(luSrMem(2).ToString)
                '
            Else 'uSER IS typed & is maybe ONE VALID USRNM stored/created earlier as Master
                'lets check if he likes to LOGIN to HisabSys Wid pwd protection
                'If uSER Has Set Pwd & he Clicks Cancel
                'user definitely doesn't want to be part of HisabSys
                If Master.IsPwdProtected(cUser) Then
                    '
                    'he can still ASK if he knows his PWD/else BE NORMAL user
                    Dim luSrMem() As String = {"", "", "-1"}
                    luSrMem = LoginDIALOG(cUser)
                    cUser = luSrMem(0)
                    cPwd = luSrMem(1)
                    usrGp = Val(luSrMem(2).ToString)
                Else
                    '
                End If
            End If
            '
            Select Case HisabSys.SystemData.Master.SystemDatabaseType
                Case eDataBaseTyp.MDB
                    IsValidUser = Master.IsMatchedUSER(cUser, cPwd)
                Case eDataBaseTyp.SQLServer
                    IsValidUser = Master.IsMatchedUSER(cUser, cPwd)
                Case eDataBaseTyp.MySQL
            End Select
            '
            If IsValidUser Then
                Master.SetValidLogin(HisabSys.SystemData.Master.z_code, IsValidUser)
                '
                Select Case HisabSys.SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB
                        IsValidUser = (Master.SetReadyForCurUSER(cUser, cPwd) > -1)
                    Case eDataBaseTyp.SQLServer
                        IsValidUser = (Master.SetReadyForCurUSER(cUser, cPwd) > -1)
                    Case eDataBaseTyp.MySQL
                End Select
            End If
            '
            Return IsValidUser
        End Function
        '
        Public Shared Function Show() As Boolean
            Return Show("")
        End Function
        '
        Private Shared Function GetLoginForm() As frmLOGIN
            '
            oLIB.Systems.ShowWaitInFormReset = False 'this is necessary  so that forms added on top MW
            Dim myForm As frmLOGIN = New frmLOGIN
            With myForm
                .ShowInTaskbar = Not HisabSys.SystemData.Master.IsMdiParentSHOWN
            End With
            '
            SendKeys.Flush()
            '
            Return myForm
            '
        End Function
        '
        Private Shared Function LoginDIALOG() As String()
            Return LoginDIALOG("")
        End Function
        '
        Private Shared Function LoginDIALOG(ByVal cUsrNm As String) As String()
            Dim QaAr() As String = {"", "", "-1"}
            Dim myForm As frmLOGIN = GetLoginForm()
            '
            With myForm
                .txtUSR_NM1.Text = cUsrNm.ToString

                If HisabSys.SystemData.Master.IsMdiParentSHOWN = False Then
                    .HisabForm.ShowInTaskbar = True
                End If
                '
                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then '1st Type LOGINNAME
                    'fine just exit-used where user permitted without pwd-QuesPwdOnLoad()
                Else
                    QaAr(0) = .curTypedUser
                    QaAr(1) = .curTypedUserPwd
                    QaAr(2) = Val(.curTypedUserGroup.ToString.Trim)
                End If
                '
            End With
            '
            myForm.Dispose()
            myForm = Nothing

            Return QaAr
            '
        End Function
        '
        'show USER DETAILS (for created LOGIN ID )
        Public Shared Sub Manager()
            If Options.SupportLogin = False Then Return
            '
            Dim myForm As frmUSER_MANAGER = New frmUSER_MANAGER
            myForm.ShowDialog()
            '
            myForm.Dispose()
            myForm = Nothing
        End Sub
        '
    End Class
    'END: class

End Namespace
