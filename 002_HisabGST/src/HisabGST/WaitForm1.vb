Namespace HisabGST
''' <summary>
''' The wait form that the SplashScreenManagers of the entry screens show while they load or save.
''' </summary>
Public Class WaitForm1

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
