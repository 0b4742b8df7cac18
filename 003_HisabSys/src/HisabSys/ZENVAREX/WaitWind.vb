' Wraps a single WaitForm in a shared field. Start shows it only on Windows NT platforms and only
' when no form is already held. UpdateProgress forwards to it, and Stop closes it, clears the
' field and can reactivate a parent form. Color and Color2 are plain stored values that Stop
' leaves unchanged.
Namespace HisabSys.ZENVAREX
Public NotInheritable Class WaitWind
    Private Shared p As WaitForm = Nothing
    Private Shared Color_v As Color = Color.Empty
    Private Shared Color2_v As Color = Color.Empty

    ''' <summary>
    ''' Returns the held form, or Nothing when no window is shown, so callers test it against
    ''' Nothing.
    ''' </summary>
    Friend Shared ReadOnly Property IsWaitFormShown As WaitForm
        Get
            Return p
        End Get
    End Property

    Public Shared Sub Start()
        Debug.WriteLine("WaitWind [Start] Thread " & oLIB.CurrentThreadId().ToString())
        ' The window runs a modal loop on a pool thread: only on Windows (Mono's windowing is one
        ' X connection; there its modal loops disable and lock the forms of the other threads).
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Exit Sub
        ' A second Start while a window is held keeps the existing one rather than opening
        ' another.
        If p Is Nothing Then
            p = WaitForm.ShowProgress()
        End If
    End Sub

    Public Shared Sub [Stop](Optional ByVal parentForm As Form = Nothing)
        Debug.WriteLine("WaitWind [Stop] Thread " & oLIB.CurrentThreadId().ToString())
        If Not p Is Nothing Then p.CloseProgress()
        p = Nothing
        If Not parentForm Is Nothing Then
            parentForm.Activate()
        End If

    End Sub

    Public Shared Sub UpdateProgress(ByVal progressPercent As Integer, Optional ByVal statusText As String = "")
        If Not p Is Nothing Then p.UpdateProgress(progressPercent, statusText)
    End Sub

    Public Shared Property Color As Color
        Get
            Return Color_v
        End Get
        Set(ByVal Value As Color)
            Color_v = Value
        End Set
    End Property

    Public Shared Property Color2 As Color
        Get
            Return Color2_v
        End Get
        Set(ByVal Value As Color)
            Color2_v = Value
        End Set
    End Property

End Class
End Namespace
