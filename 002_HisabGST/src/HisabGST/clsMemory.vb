Imports System.Runtime.InteropServices

Namespace HisabGST
Public Class clsMemory
    ''' <summary>
    ''' Constructing this object trims the process working set at once; nothing else needs calling.
    ''' </summary>
    Public Sub New()
        Try
            Dim MainHandle As IntPtr
            MainHandle = GetCurrentProcess()
            ' Passing -1 for both sizes asks Windows to drop as many pages as it can from the
            ' working set. The returned Boolean is ignored.
            SetProcessWorkingSetSize(MainHandle, -1, -1)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    <DllImport("KERNEL32.DLL", EntryPoint:="SetProcessWorkingSetSize", SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Friend Shared Function SetProcessWorkingSetSize(ByVal pProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Boolean
        'This function allows us to free the working memory.
    End Function

    <DllImport("KERNEL32.DLL", EntryPoint:="GetCurrentProcess", SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Friend Shared Function GetCurrentProcess() As IntPtr
        'This allows us to get a handle to the current process.
    End Function
End Class
End Namespace
