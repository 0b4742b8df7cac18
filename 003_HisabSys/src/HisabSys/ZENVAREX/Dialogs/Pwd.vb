' Forwards password entry, single-password input and profile-password matching to
' oLIB.Dialogs.Pwd, returning its String or DialogResult unchanged.
Namespace HisabSys.ZENVAREX.Dialogs
Public NotInheritable Class Pwd

    Public Shared Function TypePwd() As String
        Return oLIB.Dialogs.Pwd.TypePwd()
    End Function
    Public Shared Function InputOnePwd(Optional ByVal title As String = "") As String
        Return oLIB.Dialogs.Pwd.InputOnePwd(title)
    End Function
    Public Shared Function MatchPwd(ByVal profPwd As String) As System.Windows.Forms.DialogResult
        Return oLIB.Dialogs.Pwd.MatchPwd(profPwd)
    End Function

End Class
End Namespace
