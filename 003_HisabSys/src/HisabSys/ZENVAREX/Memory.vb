' Forces a garbage collection, creates and drops a clsMemoryZENVAREX instance, and writes a
' console line. Clear first checks InvokeRequired on a shared Label before running this work.
Namespace HisabSys.ZENVAREX
    Public Class Memory
        Private Shared fClea As New Label
        Public Shared Sub Clear()
            If fClea.InvokeRequired Then
                fClea.Invoke(New MethodInvoker(AddressOf ClearMemory5))
            Else
                ClearMemory5()
            End If
        End Sub
        Private Shared Sub ClearMemory5()
            GC.Collect()
            Dim xf As New clsMemoryZENVAREX
            xf = Nothing
            Console.WriteLine("Clear Memory5 [" & oLIB.Files.JustStem(HisabSys.SystemData.Master.FrameworkName) & "]")
        End Sub
    End Class
End Namespace
