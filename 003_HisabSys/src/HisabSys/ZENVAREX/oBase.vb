' Shared helpers for string encryption and decryption through the system Crypto class with a key
' from the caller. They also show a modal decoding form, gated on the z_user flag, and build a
' preset ToolTip.
Imports Microsoft.VisualBasic.ControlChars

Namespace HisabSys.ZENVAREX
    Public Class oBase
        'Encryption code
        Public Shared Function Encrypt(ByVal cText As String, ByVal cKeyValue As String) As String
            Dim cRVal As String = ""
            ' Empty text or an empty key skips encryption and returns an empty string.
            If cText.Length > 0 AndAlso cKeyValue.Length > 0 Then
                Dim crp As New HisabSys.SystemData.Crypto(cKeyValue)
                cRVal = crp.EncryptData(cText)
            End If
            Return cRVal
        End Function
        Public Shared Function Decrypt(ByVal cEncyptdText As String, ByVal cKeyValue As String) As String
            Dim cRVal As String = ""
            If cEncyptdText.Length > 0 AndAlso cKeyValue.Length > 0 Then
                Dim crp As New HisabSys.SystemData.Crypto(cKeyValue)
                'The encrypted RijndaelManaged String value
                Try
                    ' A failed decryption is reported in a message box and leaves the result
                    ' empty.
                    cRVal = crp.DecryptData(cEncyptdText)
                Catch genEx As System.Security.Cryptography.CryptographicException
                    MsgBox("The data could not be decrypted with the password.")
                End Try
            End If
            Return cRVal
        End Function
        Public Shared Sub ShowDecodingTextForm()
            If HisabSys.SystemData.Master.z_user Then
                Dim frmDecodedTextApp As New frmDecodingText
                frmDecodedTextApp.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                frmDecodedTextApp.Dispose()
                frmDecodedTextApp = Nothing
            End If
        End Sub

        Public Shared Function GetToolTIP() As ToolTip
            Dim fTip As New ToolTip
            ' The delays are in milliseconds: the tip appears 100 ms after hover and stays for 5
            ' s. ShowAlways shows it even while the form is inactive.
            With fTip
                .AutoPopDelay = 5000
                .InitialDelay = 100
                .ReshowDelay = 100
                .ShowAlways = True
            End With
            Return fTip
        End Function
    End Class

End Namespace 'HisabSys.ZENVAREX
