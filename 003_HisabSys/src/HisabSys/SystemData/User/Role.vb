' Answers role questions about the logged-in user from the user group, name and info ID held by
' Master, and from whether a company is open according to Company.Master.EmptyCo. Each base check
' has a CoOpen and a NoCoOpen variant that ANDs it with that company state, so exactly one variant
' is True whenever the base check is. Every value is recomputed on each read and nothing is
' cached.
Namespace HisabSys.SystemData.User

    ''' <summary>
    ''' Core Role class for managing and determine what the user can do with application and its sysdata
    ''' </summary>
    Public Class Role

#Region "UserData State Getter"
        Public Shared ReadOnly Property IsAdminUsr As Boolean
            Get
                ' Both parts must match, so a user named admin under any other cID is not admin;
                ' VB's And evaluates both operands.
                Return (Master.Info.cID = "001" And Master.CurUserName = "admin")
            End Get
        End Property
        Public Shared ReadOnly Property IsAdminUsrCoOpen As Boolean
            Get
                Return IsAdminUsr And Not Company.Master.EmptyCo
            End Get
        End Property
        Public Shared ReadOnly Property IsAdminUsrNoCoOpen As Boolean
            Get
                Return IsAdminUsr And Company.Master.EmptyCo
            End Get
        End Property

        Public Shared ReadOnly Property IsSysUSR As Boolean
            Get
                ' Developer users count as system users here.
                Return Master.CurUserGroup = eUsrGROUP.SystemUser OrElse Master.CurUserGroup = eUsrGROUP.DeveloperUser
            End Get
        End Property
        Public Shared ReadOnly Property IsSysUsrCoOpen As Boolean
            Get
                Return IsSysUSR And Not Company.Master.EmptyCo
            End Get
        End Property
        Public Shared ReadOnly Property IsSysUsrNoCoOpen As Boolean
            Get
                Return IsSysUSR And Company.Master.EmptyCo
            End Get
        End Property

        'get property of System User but not administrator user of system
        Public Shared ReadOnly Property IsSysNoAdminUSR As Boolean
            Get
                ' Unlike IsSysUSR this accepts only SystemUser, so a DeveloperUser is never True;
                ' e.g. a SystemUser named admin with a cID other than 001 is True.
                Return Master.CurUserGroup = eUsrGROUP.SystemUser And Not (Master.Info.cID = "001" And Master.CurUserName = "admin")
            End Get
        End Property
        Public Shared ReadOnly Property IsSysNoAdminCoOpen As Boolean
            Get
                Return IsSysNoAdminUSR And Not Company.Master.EmptyCo
            End Get
        End Property
        Public Shared ReadOnly Property IsSysNoAdminNoCoOpen As Boolean
            Get
                Return IsSysNoAdminUSR And Company.Master.EmptyCo
            End Get
        End Property

        Public Shared ReadOnly Property IsOperatorUSR As Boolean
            Get
                ' Tests only the OperatorUser group, independent of the admin name check.
                Return Master.CurUserGroup = eUsrGROUP.OperatorUser
            End Get
        End Property
        Public Shared ReadOnly Property IsOperatorUsrCoOpen As Boolean
            Get
                Return IsOperatorUSR And Not Company.Master.EmptyCo
            End Get
        End Property
        Public Shared ReadOnly Property IsOperatorUsrNoCoOpen As Boolean
            Get
                Return IsOperatorUSR And Company.Master.EmptyCo
            End Get
        End Property
#End Region

    End Class

End Namespace
