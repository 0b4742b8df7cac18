' Printer helpers built on the installed-printer list from System.Drawing.Printing and on WMI.
' Printer keeps one shared LPT printer name that IsPrinterON() and IsDosPrinterReady read, so the
' name must be set before those are called. IsDosPrinterReady combines the name check with the WMI
' online check and optional messages. Libs looks up paper sizes on the default printer and reports
' the count and list of installed printers.
Imports System.Drawing.Printing


Namespace HisabSys.Reports

    Public NotInheritable Class Printer
        Private Shared LptPrinterName_v As String = ""
        Public Shared Property LptPrinterName() As String
            Get
                Return LptPrinterName_v
            End Get
            Set(value As String)
                LptPrinterName_v = value
            End Set
        End Property

        ''' <summary>
        ''' Linear scan of the installed printers using case-sensitive ordinal String.Equals, so a
        ''' name that differs only in case, or Nothing, returns False.
        ''' </summary>
        Public Shared Function IsValidPrinter(ByVal cPrntrName As String) As Boolean
            Dim bRetVal As Boolean = False
            Dim sPrinter As String
            For Each sPrinter In PrinterSettings.InstalledPrinters
                If sPrinter.Equals(cPrntrName) Then
                    bRetVal = True
                    Exit For
                End If
            Next
            Return bRetVal
        End Function

        Public Shared Function IsPrinterON(ByVal Printer As String) As Boolean
            Dim strQuery As String
            If Printer.ToString.Length > 0 Then
                ' Single quotes in the name are escaped with a backslash before
                ' oLIB.Strings.ToSave builds the value used in the WQL condition.
                strQuery = "Name = " & oLIB.Strings.ToSave(Replace(Printer, "'", "\'"))
            Else
                ' An empty name targets whichever printer is marked as the default.
                strQuery = "Default = TRUE"
            End If

            ' Any Win32_Printer row that matches the condition and isn't WorkOffline counts as
            ' online; zero rows means the printer is offline or wasn't found.
            Return New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_Printer WHERE " & strQuery & " AND WorkOffline = FALSE").Get().Count <> 0 'True: specific printer is online, False: specific printer is offline
        End Function

        Public Shared Function IsPrinterON() As Boolean
            Return IsPrinterON(LptPrinterName)
        End Function

        ''' <summary>
        ''' Returns True only when LptPrinterName is set and that printer passes IsPrinterON;
        ''' otherwise one message is shown for the step that failed, unless bShowMsg is False.
        ''' </summary>
        Public Shared Function IsDosPrinterReady(Optional ByVal bShowMsg As Boolean = True) As Boolean
            IsDosPrinterReady = False
            If (HisabSys.Reports.Printer.LptPrinterName.Length > 0) Then
                If HisabSys.Reports.Printer.IsPrinterON Then
                    IsDosPrinterReady = True
                Else
                    If bShowMsg Then oLIB.Msg.Show("Please attach/on your lpt printer first.", "DOS Print fail!", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                End If
            Else
                If bShowMsg Then oLIB.Msg.Show("No lpt printer is choosen to print.", "DOS Print fail!", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            End If
        End Function

        ''' <summary>
        ''' Builds a one-column table named tmp1 with the String column PrinterNm, adding one row
        ''' per installed printer in the order the system reports them.
        ''' </summary>
        Public Shared Function GetPrinterList() As DataTable
            Dim dt As DataTable = New DataTable("tmp1")
            Dim column As DataColumn = New DataColumn()
            Dim row As DataRow = Nothing
            With column
                .DataType = Type.GetType("System.String")
                .ColumnName = "PrinterNm"
                .AllowDBNull = True
            End With
            dt.Columns.Add(column)

            Dim instPrinter As String
            For Each instPrinter In PrinterSettings.InstalledPrinters
                row = dt.NewRow()
                row("PrinterNm") = instPrinter
                dt.Rows.Add(row)
            Next
            GetPrinterList = dt
        End Function
    End Class

    Public Class Libs

        ''' <summary>
        ''' Starts with oLIB.Systems.BillPaperSize as the fallback, then takes the first paper size
        ''' on the default printer whose Kind matches. If nothing matches, or the printer lists no
        ''' sizes, the fallback is returned.
        ''' </summary>
        Public Shared Function GetPaper(ByVal paperKind1 As PaperKind) As PaperSize
            Dim paper As PaperSize = oLIB.Systems.BillPaperSize
            Dim doc As PrintDocument = New PrintDocument
            If doc.PrinterSettings.PaperSizes.Count > 0 Then
                For i As Integer = 0 To doc.PrinterSettings.PaperSizes.Count - 1
                    If doc.PrinterSettings.PaperSizes(i).Kind = paperKind1 Then
                        paper = doc.PrinterSettings.PaperSizes(i)
                        Exit For
                    End If
                Next
            End If
            Return paper
        End Function

        Public Shared Function PrintersCount() As Integer
            Dim count As Integer = -1
            count = PrinterSettings.InstalledPrinters.Count
            Return count
        End Function

        Public Shared Function PrintersList() As PrinterSettings.StringCollection
            Return PrinterSettings.InstalledPrinters
        End Function
    End Class
End Namespace
