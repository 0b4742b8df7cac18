' Writes raw bytes to a named printer through the native calls in SafeNativeMethods, and keeps the
' one open handle in hPrinter for Open, Print and Close to share. Open must succeed before Print
' does anything, and Close resets the handle so Open can run again. The printer name comes from
' ChoosePrinter, or else from Printer.LptPrinterName.
Imports System.Runtime.InteropServices

Namespace HisabSys.Reports

''' <summary>
''' Sends raw text to a line (DOS) printer through the spooler: Open starts a document and a
''' page, Print writes text to it, Close ends them.
''' </summary>
Public Class LPrinter

    ''' <summary>
    ''' The sequential ANSI layout lets this class be passed to StartDocPrinter as three string
    ''' pointers. pOutputFile is left Nothing.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Class DOCINFOA
        <MarshalAs(UnmanagedType.LPStr)> Public pDocName As String
        <MarshalAs(UnmanagedType.LPStr)> Public pOutputFile As String
        <MarshalAs(UnmanagedType.LPStr)> Public pDataType As String
    End Class

    ''' <summary>
    ''' Zero means no document is open.
    ''' </summary>
    Private hPrinter As IntPtr = IntPtr.Zero
    Private PrinterName_v As String = ""

    ''' <summary>
    ''' The printer used; Printer.LptPrinterName when set, else the one chosen by ChoosePrinter.
    ''' </summary>
    Public Property PrinterName() As String
        Get
            ' Once ChoosePrinter has stored a name, that name is used instead of the fallback.
            If PrinterName_v.Length = 0 Then Return Printer.LptPrinterName
            Return PrinterName_v
        End Get
        Set(ByVal value As String)
            PrinterName_v = value
        End Set
    End Property

    Public Function ChoosePrinter() As Boolean
        Using pd As New PrintDialog
            pd.UseEXDialog = True
            If pd.ShowDialog() = DialogResult.OK Then
                PrinterName_v = pd.PrinterSettings.PrinterName
                Return True
            End If
        End Using
        Return False
    End Function

    Public Function Open(ByVal docName As String) As Boolean
        ' A second Open while a document is open returns True without starting another document.
        If hPrinter <> IntPtr.Zero Then Return True
        If PrinterName.Length = 0 Then Return False
        Dim di As New DOCINFOA
        di.pDocName = docName
        di.pDataType = "RAW"
        Try
            If Not SafeNativeMethods.OpenPrinter(PrinterName, hPrinter, IntPtr.Zero) Then
                hPrinter = IntPtr.Zero
                Return False
            End If
            ' If the document cannot start, the printer is closed so no handle is left open.
            If Not SafeNativeMethods.StartDocPrinter(hPrinter, 1, di) Then
                SafeNativeMethods.ClosePrinter(hPrinter)
                hPrinter = IntPtr.Zero
                Return False
            End If
            SafeNativeMethods.StartPagePrinter(hPrinter)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            hPrinter = IntPtr.Zero
            Return False
        End Try
        Return True
    End Function

    Public Function Print(ByVal text As String) As Boolean
        If hPrinter = IntPtr.Zero Then Return False
        Dim bytes() As Byte = System.Text.Encoding.Default.GetBytes(text)
        Dim pBytes As IntPtr = Marshal.AllocCoTaskMem(bytes.Length)
        Try
            Marshal.Copy(bytes, 0, pBytes, bytes.Length)
            Dim written As Integer = 0
            ' A partial write counts as failure, so 10 bytes sent with 8 written returns False.
            Return SafeNativeMethods.WritePrinter(hPrinter, pBytes, bytes.Length, written) AndAlso written = bytes.Length
        Finally
            Marshal.FreeCoTaskMem(pBytes)
        End Try
    End Function

    Public Function Close() As Boolean
        If hPrinter = IntPtr.Zero Then Return False
        SafeNativeMethods.EndPagePrinter(hPrinter)
        SafeNativeMethods.EndDocPrinter(hPrinter)
        Dim ok As Boolean = SafeNativeMethods.ClosePrinter(hPrinter)
        ' The handle is cleared even when ClosePrinter fails, so a later Open starts fresh.
        hPrinter = IntPtr.Zero
        Return ok
    End Function
End Class

End Namespace
