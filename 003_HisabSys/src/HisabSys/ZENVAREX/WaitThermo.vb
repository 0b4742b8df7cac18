' Keeps one progress window in the shared field p and drives it through static calls. A Start
' overload shows it, with an optional speed and title. The update members forward to it, and Stop
' closes it and clears the field. Every forwarding member checks p first, so calls made before
' Start or after Stop are ignored. Hide and UnHide can be called from another thread and switch to
' the form's own thread when needed.
Namespace HisabSys.ZENVAREX
Public NotInheritable Class WaitThermo
    ''' <summary>
    ''' Both colors start as Color.Empty and Stop resets them to Empty, so a value set for one run
    ''' does not carry into the next.
    ''' </summary>
    Private Shared BackColor_v As Color = Color.Empty
    Private Shared TextColor_v As Color = Color.Empty
    Private Shared p As WaitThermoForm = Nothing

    Public Shared Property BackColor As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal Value As Color)
            BackColor_v = Value
        End Set
    End Property

    Public Shared Property TextColor As Color
        Get
            Return TextColor_v
        End Get
        Set(ByVal Value As Color)
            TextColor_v = Value
        End Set
    End Property

    Public Shared Sub Start()
        p = WaitThermoForm.ShowProgress()
    End Sub

    Public Shared Sub Start(ByVal speed As Integer)
        p = WaitThermoForm.ShowProgress(speed)
    End Sub

    ''' <summary>
    ''' The title is applied only when ShowProgress returned a form.
    ''' </summary>
    Public Shared Sub Start(ByVal cTitle As String)
        p = WaitThermoForm.ShowProgress()
        If Not p Is Nothing Then
            p.UpdateTitle(cTitle)
        End If
    End Sub

    Public Shared Sub Start(ByVal speed As Integer, ByVal cTitle As String)
        p = WaitThermoForm.ShowProgress(speed)
        If Not p Is Nothing Then
            p.UpdateTitle(cTitle)
        End If
    End Sub

    Public Shared WriteOnly Property UpdateTitle() As String
        Set(ByVal Value As String)
            If Not p Is Nothing Then p.UpdateTitle(Value)
        End Set
    End Property

    Public Shared Sub UpdateProgress(ByVal progressPercent As Integer, Optional ByVal statusText As String = "Wait ...")
        If Not p Is Nothing Then p.UpdateProgress(progressPercent, statusText)
    End Sub

    Public Shared WriteOnly Property UpdatePercent() As Integer
        Set(ByVal Value As Integer)
            If Not p Is Nothing Then p.UpdatePercent(Value)
        End Set
    End Property

    Public Shared WriteOnly Property UpdateMessage() As String
        Set(ByVal Value As String)
            If Not p Is Nothing Then p.UpdateMessage(Value)
        End Set
    End Property

    Public Shared Sub UpdateColors(ByVal colorA As Color, ByVal colorB As Color, ByVal colorC As Color)
        If Not p Is Nothing Then p.UpdateColors(colorA, colorB, colorC)
    End Sub

    Public Shared Sub [Stop](Optional ByVal parentForm As Form = Nothing)
        If Not p Is Nothing Then p.CloseProgress()
        p = Nothing
        If Not parentForm Is Nothing Then
            parentForm.Activate()
        End If
        BackColor_v = Color.Empty
        TextColor_v = Color.Empty
    End Sub

    Public Shared Sub Hide()
        If p Is Nothing Then Return
        If p.Visible = True Then
            ' From another thread the change is queued with BeginInvoke. p is copied into f first,
            ' so the queued lambda still holds this form even if Stop clears p before it runs.
            If p.InvokeRequired Then
                Dim f As WaitThermoForm = p
                f.BeginInvoke(Sub()
                                  f.Visible = False
                              End Sub)
            Else
                p.Visible = False
            End If
        End If
    End Sub

    Public Shared Sub UnHide()
        If p Is Nothing Then Return
        ' Follows the same pattern as Hide, and does nothing when the form is already visible.
        If p.Visible = False Then
            If p.InvokeRequired Then
                Dim f As WaitThermoForm = p
                f.BeginInvoke(Sub()
                                  f.Visible = True
                              End Sub)
            Else
                p.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a window directly, steps it to 50 and then 100 percent, and holds it open behind a
    ''' message box until that box is dismissed.
    ''' </summary>
    Public Shared Sub Test()
        Dim f As WaitThermoForm
        f = WaitThermoForm.ShowProgress()
        f.UpdateProgress(50, "Process is 50% complete...")
        f.UpdateProgress(100, "Process is complete.")
        MessageBox.Show("ggg")
        f.CloseProgress()
    End Sub
End Class
End Namespace
