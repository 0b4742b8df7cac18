Namespace HisabSys
''' <summary>
''' The logged-in user: numeric and character id, name, group and GUID, read from the user table
''' by SetValues. Until then nobody is logged in (InvalidUser).
''' </summary>
Public Class sUser
    Private nID_v As Integer = 0
    Private cID_v As String = ""
    Private Name_v As String = ""
    Private Group_v As eUsrGROUP = eUsrGROUP.InvalidUser
    Private GUID_v As String = ""
    Private Pwd_v As String = ""

    Public ReadOnly Property nID() As Integer
        Get
            Return nID_v
        End Get
    End Property
    Public ReadOnly Property cID() As String
        Get
            Return cID_v
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return Name_v
        End Get
    End Property
    Public ReadOnly Property Group() As eUsrGROUP
        Get
            Return Group_v
        End Get
    End Property
    Public ReadOnly Property GUID() As String
        Get
            Return GUID_v
        End Get
    End Property
    Public ReadOnly Property Pwd() As String
        Get
            Return Pwd_v
        End Get
    End Property
    Public ReadOnly Property PwdProtected() As Boolean
        Get
            Return Pwd_v.Trim.Length > 0
        End Get
    End Property
    Public ReadOnly Property GroupDescription() As String
        Get
            Return SystemData.User.Master.GetUserGroupDesc(Group_v)
        End Get
    End Property
    ''' <summary>
    ''' The numeric id of the user logged in before this one (-1 at the first login).
    ''' </summary>
    Public ReadOnly Property PrevIDn() As Integer
        Get
            Return SystemData.User.Master.PrevUserIDn
        End Get
    End Property

    ''' <summary>
    ''' Reads the user's attributes from the user table by name.
    ''' </summary>
    Friend Sub SetValues(ByVal cUser As String)
        Name_v = cUser
        nID_v = CInt(Val(SystemData.User.Master.GetINFO(cUser, eUsrInfoTYP.UsrIDn)))
        cID_v = SystemData.User.Master.GetINFO(cUser, eUsrInfoTYP.UsrIDc).ToString
        Group_v = CType(CInt(Val(SystemData.User.Master.GetINFO(cUser, eUsrInfoTYP.UsrGroup))), eUsrGROUP)
        GUID_v = SystemData.User.Master.GetINFO(cUser, eUsrInfoTYP.UsrGUID).ToString
        Pwd_v = SystemData.User.Master.GetINFO(cUser, eUsrInfoTYP.Pwd).ToString
    End Sub
End Class

''' <summary>
''' The role of a user, made for the user's name.
''' </summary>
Public Class sRole
    Private UserName_v As String

    Public Sub New(ByVal usrNm As String)
        UserName_v = usrNm
    End Sub

    Public ReadOnly Property UserName() As String
        Get
            Return UserName_v
        End Get
    End Property
End Class
End Namespace
