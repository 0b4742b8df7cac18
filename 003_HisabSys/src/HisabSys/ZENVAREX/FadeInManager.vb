' Fades a form in from transparent to opaque. Assigning the form to the WithEvents field hooks its
' Load and Closing events. Load sets the opacity to zero and starts the timer, and each tick
' raises the opacity a step until the form is opaque. Closing stops the timer and disposes it.
Namespace HisabSys.ZENVAREX
    Public Class FadeInManager
        Private WithEvents frm_v As Form = Nothing
        Private FadeInSpeed As Integer = 3
        Private WithEvents T1FadeIn As New Timer()

        Public ReadOnly Property Form() As Form
            Get
                Return frm_v
            End Get
        End Property

        Public Sub New(ByVal frm As Form, Optional ByVal fadeInSeed As Integer = 3)
            frm_v = frm
            FadeInSpeed = fadeInSeed
        End Sub

        Private Sub T1FadeIn_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles T1FadeIn.Tick
            OnFadeIn()
        End Sub

        Private x As Single = 0.0!
        Private Sub OnFadeIn()
            ' Each tick adds 0.04, so about 25 ticks take the opacity from 0 to 1. The clamp keeps
            ' the rounding of the Single sum from going past 1.
            x += 0.04
            If x >= 1 Then
                x = 1
            End If
            If Form IsNot Nothing Then
                Form.Opacity = x
                ' The timer turns itself off once the form is effectively opaque.
                T1FadeIn.Enabled = (Form.Opacity < 0.999)
            End If
        End Sub

        Private Sub frm_v_Load(ByVal sender As Object, ByVal e As EventArgs) Handles frm_v.Load
            If Form IsNot Nothing Then
                ' The form starts transparent, so it does not show at full opacity before the
                ' first tick.
                If Form.Opacity <> 0 Then
                    Form.Opacity = 0
                End If
                ' The interval is in milliseconds, so the default of 3 asks for a tick every 3 ms.
                T1FadeIn.Interval = FadeInSpeed
                T1FadeIn.Enabled = True
            End If
        End Sub
        Private Sub frm_v_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles frm_v.Closing
            If Form IsNot Nothing Then
                T1FadeIn.Enabled = False
                T1FadeIn.Dispose()
            End If
        End Sub
    End Class
End Namespace
