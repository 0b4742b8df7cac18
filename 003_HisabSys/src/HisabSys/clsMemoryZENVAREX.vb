' Constructing it asks, through SafeNativeMethods, to shrink the current process's working set by
' passing -1 for both sizes. If that throws, it ends the thread's message loop.
Namespace HisabSys
Public Class clsMemoryZENVAREX

    Public Sub New()
        Try
            Dim mem As IntPtr = SafeNativeMethods.GetCurrentProcess()
            SafeNativeMethods.SetProcessWorkingSetSize(mem, -1, -1)
        Catch pe As Exception
            Application.ExitThread()
        End Try
    End Sub

End Class
End Namespace
