Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Namespace HisabSys.Reports
''' <summary>
''' Puts the Hisab bill paper (oLIB.Systems.BillPaperSize) on the default printer as a paper form,
''' so print dialogs and drivers offer it by name. Where the print spooler is not there, nothing
''' is done.
''' </summary>
Public NotInheritable Class PaperToPrinter

    ''' <summary>
    ''' FORM_INFO_1 of the spooler: sizes in thousandths of a millimetre.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure FORM_INFO_1
        Public Flags As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public pName As String
        Public Width As Integer
        Public Height As Integer
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <DllImport("winspool.drv", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function OpenPrinter(ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByVal pDefault As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function AddForm(ByVal hPrinter As IntPtr, ByVal Level As Integer, ByRef pForm As FORM_INFO_1) As Boolean
    End Function
    <DllImport("winspool.drv", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function SetForm(ByVal hPrinter As IntPtr, ByVal pFormName As String, ByVal Level As Integer, ByRef pForm As FORM_INFO_1) As Boolean
    End Function

    ''' <summary>
    ''' Adds the bill paper to the default printer, or updates it when the printer has it already.
    ''' False when there is no default printer or the spooler refuses.
    ''' </summary>
    Public Shared Function SetHisabBillPaperSizeToDefaultPrinter() As Boolean
        Dim paper As PaperSize = oLIB.Systems.BillPaperSize
        Dim printerName As String = New PrinterSettings().PrinterName
        If String.IsNullOrEmpty(printerName) Then Return False

        ' PaperSize is in hundredths of an inch; one of them is 254 thousandths of a millimetre.
        Dim form As New FORM_INFO_1 With {
            .Flags = 0,
            .pName = paper.PaperName,
            .Width = paper.Width * 254,
            .Height = paper.Height * 254,
            .Left = 0, .Top = 0,
            .Right = paper.Width * 254,
            .Bottom = paper.Height * 254}

        Dim hPrinter As IntPtr = IntPtr.Zero
        Try
            If Not OpenPrinter(printerName, hPrinter, IntPtr.Zero) Then Return False
            Try
                If AddForm(hPrinter, 1, form) Then Return True
                Return SetForm(hPrinter, form.pName, 1, form)
            Finally
                ClosePrinter(hPrinter)
            End Try
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return False
        End Try
    End Function

End Class
End Namespace
