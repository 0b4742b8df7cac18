' Keeps one shared progress-ring form in p. Start shows it and can set its color and refresh rate,
' UpdateProgress forwards a percent and text, and Stop closes the form, clears p and can
' re-activate a parent form. UpdateProgress and Stop do nothing to the ring when no form is held.
Namespace HisabSys.ZENVAREX
Public NotInheritable Class Win8Rings
    Public Const WIN8_RINGS_FORM As String = "Win8RingsForm"
    Private Shared p As Win8RingsForm = Nothing

    Public Shared Sub Start()
        p = Win8RingsForm.ShowProgress()
    End Sub
    Public Shared Sub Start(ByVal colo As Color, Optional ByVal speed As Integer = 100)

        p = Win8RingsForm.ShowProgress()
        If p IsNot Nothing Then
            p.ProgressRing1.Indicator_Color = colo
            ' A zero or negative speed falls back to 100, the same as the default.
            If speed <= 0 Then
                speed = 100
            End If
            p.ProgressRing1.Refresh_Rate = speed
        End If
    End Sub

    Public Shared Sub UpdateProgress(ByVal progressPercent As Integer, Optional ByVal statusText As String = "Wait ...")
        If p IsNot Nothing Then
            p.UpdateProgress(progressPercent, statusText)
        End If
    End Sub
    
    Public Shared Sub [Stop](Optional ByVal parentForm As System.Windows.Forms.Form = Nothing)
        If p IsNot Nothing Then
            p.CloseProgress()
        End If
        p = Nothing
        If parentForm IsNot Nothing Then
            parentForm.Activate()
        End If
    End Sub

    Public Shared Sub Test()
        ' A local p shadows the shared field, so Test leaves the Start/Stop form untouched. The
        ' message box keeps the form open until it is dismissed.
        Dim p As Win8RingsForm = Win8RingsForm.ShowProgress()
        
        p.UpdateProgress(50, "Process is 50% complete...")
        
        p.UpdateProgress(100, "Process is complete.")

        MessageBox.Show("ggg")
        p.CloseProgress()
    End Sub

End Class
End Namespace
