Imports System.IO

Namespace HisabSys.Reports
''' <summary>
''' Preview and print calls for report files on disk. Every call except PreviewCool first resolves
''' the name through GetFilePath and does nothing when that returns "".
''' </summary>
Public Class TextFile

#Region "Variables and Properties"

    ''' <summary>
    ''' GetFilePath sets this to the bare file name, or to "" when nothing is found. The calls that
    ''' go on to print then overwrite it with the full resolved path.
    ''' </summary>
    Private Shared ReportFile_v As String = ""
    ''' <summary>
    ''' Assign Last file that is printed or preview to Printed/Preview/Saved. 
    ''' </summary>
    Public Shared ReadOnly Property ReportFile() As String
        Get
            Return ReportFile_v
        End Get
    End Property

#End Region

#Region "GetFilePath"

    ''' <summary>
    ''' Forces the "txt" extension, then looks for the name as given, then inside ReportsPath. It
    ''' returns the path that exists, or "" when neither does. The name is appended to ReportsPath,
    ''' so the fallback only fits a relative name.
    ''' </summary>
    Public Shared Function GetFilePath(ByVal txtFile As String) As String

        txtFile = oLIB.Files.ForceExt(txtFile, "txt")

        If File.Exists(txtFile) Then
            ReportFile_v = oLIB.Files.JustFName(txtFile)
            Return txtFile
        ElseIf File.Exists(oLIB.AddBs(HisabSys.SystemData.Master.ReportsPath) & txtFile) Then

            ReportFile_v = oLIB.Files.JustFName(txtFile)
            Return oLIB.AddBs(HisabSys.SystemData.Master.ReportsPath) & txtFile
        Else
            ReportFile_v = ""
            Return ""
        End If

    End Function

#End Region

#Region "Preview"

    ''' <summary>
    ''' Preview Txt file using HisabSys.Reports.PrintPreview
    ''' #1st End and Start Page
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="txtFile">To print</param>
    ''' <param name="PgSettings"></param>
    Public Shared Sub Preview(ByVal txtFile As String, ByVal PgSettings As tPgSettings)

        ' txtFile now holds the resolved path. An empty result means the file was not found, and
        ' the call is skipped without a message.
        txtFile = GetFilePath(txtFile)
        If txtFile.Length > 0 Then
            ' Replaces the bare name that GetFilePath stored with the full path.
            ReportFile_v = txtFile

            Dim objPrint As New PrintToTextFile

            If PgSettings Is Nothing Then PgSettings = New tPgSettings
            objPrint.TxtPrint(txtFile, PgSettings, False, False, False)
            objPrint = Nothing

        End If

    End Sub

    Public Shared Sub Preview(ByVal txtFile As String)

        Dim PgSettings As New tPgSettings

        Preview(txtFile, PgSettings)

    End Sub

    ''' <summary>
    ''' Preview Txt file using HisabSys.Reports.PrintPreview
    ''' #Detect End and Start Page  - Customised (No settings found in your Txt file)
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="txtFile">To print</param>
    ''' <param name="PgSettings"></param>
    Friend Shared Sub PreviewCustom(ByVal txtFile As String, _
                                    ByVal PgSettings As tPgSettings, _
                                    ByVal nTotLines As Integer, _
                                    ByVal nSummaryBand As Integer)

        txtFile = GetFilePath(txtFile)
        If txtFile.Length > 0 Then
            ReportFile_v = txtFile

            Dim objPrint As New PrintToTextFile

            If PgSettings Is Nothing Then PgSettings = New tPgSettings
            ' This is the only overload that forwards nTotLines and nSummaryBand to TxtPrint.
            objPrint.TxtPrint(txtFile, PgSettings, True, False, False, nTotLines, nSummaryBand)
            objPrint = Nothing

        End If

    End Sub


    ''' <summary>
    ''' Preview Txt file using HisabSys.Reports.PrintPreview
    ''' #Detect End and Start Page  - Customised (No settings found in your Txt file)
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="txtFile">To print</param>
    ''' <param name="PgSettings"></param>
    Public Shared Sub PreviewCustom(ByVal txtFile As String, _
                                    ByVal PgSettings As tPgSettings)

        txtFile = GetFilePath(txtFile)
        If txtFile.Length > 0 Then
            ReportFile_v = txtFile

            Dim objPrint As New PrintToTextFile

            If PgSettings Is Nothing Then PgSettings = New tPgSettings
            objPrint.TxtPrint(txtFile, PgSettings, True, False, False)
            objPrint = Nothing

        End If

    End Sub

    Public Shared Sub PreviewCustom(ByVal txtFile As String)

        Dim PgSettings As New tPgSettings

        PreviewCustom(txtFile, PgSettings)

    End Sub

    ''' <summary>
    ''' Skips GetFilePath, so txtFile is passed on as given, ReportFile is not updated, and
    ''' PgSettings can reach FastPreview as Nothing.
    ''' </summary>
    Public Shared Sub PreviewCool(ByVal txtFile As String, Optional ByVal PgSettings As tPgSettings = Nothing)

        Dim objPrint As New PrintToTextFile
        objPrint.FastPreview(txtFile, PgSettings)
        objPrint = Nothing

    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Print Txt file to HisabSys.Printer.LptPrinterName
    ''' #Detect End and Start Page - if PgSettings is nothing or to Detect Codes Behing of PgSettings is enabled
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="txtFile">To print</param>
    ''' <param name="PgSettings"></param>
    ''' <param name="bPrnSettings">Ignore lPrnSettings if 1st param PgSettings passed</param>
    Public Shared Sub Print(ByVal txtFile As String, _
                            ByVal PgSettings As tPgSettings, _
                            ByVal bPrnSettings As Boolean)

        txtFile = GetFilePath(txtFile)
        If txtFile.Length > 0 Then
            ReportFile_v = txtFile

            Dim objPrint As New PrintToTextFile
            If PgSettings Is Nothing Then PgSettings = New tPgSettings
            If PgSettings IsNot Nothing Then
                ' Don't place anything
            End If

            objPrint.TxtPrint(txtFile, PgSettings, False, True, bPrnSettings)
            objPrint = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Print Txt file to HisabSys.Printer.LptPrinterName
    ''' #Detect End and Start Page - if PgSettings is nothing or to Detect Codes Behing of PgSettings is enabled
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="txtFile">To print</param>
    Public Shared Sub Print(ByVal txtFile As String, ByVal bPrnSettings As Boolean)

        txtFile = GetFilePath(txtFile)
        If txtFile.Length > 0 Then
            ReportFile_v = txtFile

            Dim objPrint As New PrintToTextFile
            ' Passes Nothing for page settings rather than a new tPgSettings.
            objPrint.TxtPrint(txtFile, Nothing, False, True, bPrnSettings)
            objPrint = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Print Txt file without auto space seperate to Lpt
    ''' #Detect End and Start Page - if PgSettings is nothing or to Detect Codes Behing of PgSettings is enabled
    ''' </summary>
    ''' <param name="txtFile">To print</param>
    Public Shared Sub Print(ByVal txtFile As String)

        txtFile = GetFilePath(txtFile)
        If txtFile.Length > 0 Then
            ReportFile_v = txtFile

            Dim objPrint As New PrintToTextFile
            objPrint.TxtPrint(txtFile, Nothing, False, True, False)
            objPrint = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Returns ESC (Chr(27)) followed by a line feed as a raw printer control sequence.
    ''' </summary>
    Public Shared Function GetLineFeed() As String
        Return Chr(27) & Chr(10)
    End Function

    ''' <summary>
    ''' Returns another raw ESC-prefixed printer control sequence, kept alongside GetLineFeed.
    ''' </summary>
    Public Shared Function GetRollback() As String
        Return Chr(27) & Chr(106) & "$"
    End Function

#End Region

#Region "PrintDos"

    ''' <summary>
    ''' A printer name starting with "\\" is sent the file without the IsPrinterON check. Any other
    ''' name must report on first. With bDelAfterPrint at its default of True, both the source file
    ''' and its "_x" companion are deleted after sending.
    ''' </summary>
    Public Shared Sub PrintDos(ByVal txtFile As String, Optional ByVal bDelAfterPrint As Boolean = True)

        txtFile = GetFilePath(txtFile)
        If txtFile.Length > 0 Then

            Dim objLPrint As New LPrinter

            If Printer.LptPrinterName.Length <= 0 Then
                If objLPrint.ChoosePrinter Then Printer.LptPrinterName = objLPrint.PrinterName
            End If

            If Printer.LptPrinterName.Length > 0 Then

                If Mid(Printer.LptPrinterName.ToString.Trim, 1, 2) = "\\" Then

                    Dim cNewFile As String = txtFile
                    ' Every dot in the file name is replaced, while the folder part is kept as is.
                    ' For example, "C:\Rep.2\a.txt" becomes "C:\Rep.2\a_x.txt".
                    cNewFile = PrintToTextFile.GetCopyFilePath(txtFile)
                    ' Falls back to the original file when no "_x" companion exists.
                    If Not File.Exists(cNewFile) Then
                        cNewFile = txtFile
                    End If

                    DOS.SendFileToPrinter(Printer.LptPrinterName, cNewFile)

                    ' The file is deleted after SendFileToPrinter with no check of how the send
                    ' went. Delete errors are swallowed, so a locked file stays on disk.
                    If bDelAfterPrint Then

                        If File.Exists(txtFile) Then
                            Try
                                ' When cNewFile equals txtFile, the Exists check below finds it
                                ' already gone and skips the second delete.
                                File.Delete(txtFile)
                            Catch ex As Exception

                            End Try
                        End If

                        If File.Exists(cNewFile) Then
                            Try
                                File.Delete(cNewFile)
                            Catch ex As Exception

                            End Try
                        End If

                    End If

                Else
                    ' Same steps as the network branch, but only run when the local printer
                    ' reports on.
                    If Printer.IsPrinterON Then

                        Dim cNewFile As String = txtFile
                        cNewFile = PrintToTextFile.GetCopyFilePath(txtFile)
                        If Not File.Exists(cNewFile) Then
                            cNewFile = txtFile
                        End If

                        DOS.SendFileToPrinter(Printer.LptPrinterName, cNewFile)

                        If bDelAfterPrint Then
                            If File.Exists(txtFile) Then
                                Try
                                    File.Delete(txtFile)
                                Catch ex As Exception

                                End Try
                            End If

                            If File.Exists(cNewFile) Then
                                Try
                                    File.Delete(cNewFile)
                                Catch ex As Exception

                                End Try
                            End If
                        End If

                    Else
                        MessageBox.Show("Please attach/on your lpt printer first.", "DOS Print fail!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Else
                MessageBox.Show("No lpt printer is found to print.", "DOS Print fail!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        End If

    End Sub
#End Region

    ''' <summary>
    ''' Forwards to Printer.IsDosPrinterReady. With bShowMsg at its default of True, a message is
    ''' shown when the printer is not ready.
    ''' </summary>
    Public Shared Function IsDosPrinterReady(Optional ByVal bShowMsg As Boolean = True) As Boolean
        Return Printer.IsDosPrinterReady(bShowMsg)
    End Function


End Class
End Namespace
