' Thin wrappers that pass a file to the shell's Open verb, or start a program through the VB Shell
' function without taking focus.
Imports System.Runtime.InteropServices

Namespace HisabSys.ZENVAREX
Public Class ShellExec
    ''<Summary> Opens a file in default editor </Summary> 
    Public Shared Sub OpenAnyFile(ByVal tcFILE As String, ByVal tcEXTENSION As String)
        ' A non-empty extension is first applied through ForceExt; both branches then open the
        ' file the same way.
        If tcEXTENSION.Length > 0 Then
            tcFILE = oLIB.Files.ForceExt(tcFILE, tcEXTENSION)
            SafeNativeMethods.ShellExecute(0, "Open", tcFILE, "", "", 1)
        Else
            SafeNativeMethods.ShellExecute(0, "Open", tcFILE, "", "", 1)
        End If
    End Sub
    Public Shared Sub RunExe(cExeFile As String)
        Dim x As Integer
        x = Shell(cExeFile, AppWinStyle.NormalNoFocus)
    End Sub
End Class
End Namespace
