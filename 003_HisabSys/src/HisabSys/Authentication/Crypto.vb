' Returns the key text for encryption: Master.solar_key when it is set, otherwise the H_HISAB
' constant reversed.
Namespace HisabSys.Authentication

Class Crypto

    Private Const H_HISAB As String = "Hisab"

    Friend Shared ReadOnly Property KeyForCrypt() As String
        Get
            If IsEmpty(Master.solar_key) Then
                Return oLIB.Strings.Reverse(H_HISAB)
            Else
                Return Master.solar_key
            End If
        End Get
    End Property

End Class
End Namespace
