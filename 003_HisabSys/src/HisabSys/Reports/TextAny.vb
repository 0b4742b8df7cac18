Namespace HisabSys.Reports
''' <summary>
''' Static helpers that send report text held in memory to preview, to print, or straight to the lpt
''' printer. TextFile offers the same calls for report files on disk.
''' </summary>
Public Class TextAny

    Sub New()

    End Sub


#Region "Preview"

    ''' <summary>
    ''' Print content to HisabSys.Reports.PrintPreview
    ''' #1st End and Start Page
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="cTxt">To print</param>
    ''' <param name="PgSettings"></param>
    Public Shared Sub Preview(ByVal cTxt As String, _
                              ByVal PgSettings As tPgSettings)

        ' A Nothing cTxt throws here. Empty text does nothing at all.
        If cTxt.Length > 0 Then

            Dim objPrint As New PrintTxtAny
            If PgSettings Is Nothing Then PgSettings = New tPgSettings

            ' This differs from PreviewCustom only in the third argument, which is False here and
            ' True there.
            objPrint.TxtAny(cTxt, PgSettings, False, False, False)
            objPrint = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Print content to HisabSys.Reports.PrintPreview
    ''' #1st End and Start Page
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="cTxt">To print</param>
    Public Shared Sub Preview(ByVal cTxt As String)

        Dim PgSettings As New tPgSettings

        Preview(cTxt, PgSettings)

    End Sub


    ''' <summary>
    ''' Preview content using HisabSys.Reports.PrintPreview
    ''' #Detect End and Start Page
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="cTxt">To print</param>
    ''' <param name="PgSettings"></param>
    Public Shared Sub PreviewCustom(ByVal cTxt As String, _
                                    ByVal PgSettings As tPgSettings)

        If cTxt.Length > 0 Then

            Dim objPrint As New PrintTxtAny
            If PgSettings Is Nothing Then PgSettings = New tPgSettings

            objPrint.TxtAny(cTxt, PgSettings, True, False, False)
            objPrint = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Preview content using HisabSys.Reports.PrintPreview
    ''' #Detect End and Start Page
    ''' #Auto space seperate to Lpt
    ''' </summary>
    ''' <param name="cTxt">To print</param>
    Public Shared Sub PreviewCustom(ByVal cTxt As String)

        Dim PgSettings As New tPgSettings

        PreviewCustom(cTxt, PgSettings)

    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Print to HisabSys.Printer.LptPrinterName
    ''' #Detect End and Start Page
    ''' #Auto space seperate to Lpt
    ''' #No Code-behind of PgSettings
    ''' </summary>
    ''' <param name="cTxt">To print</param>
    ''' <param name="PgSettings"></param>
    ''' <param name="bPrnSettings">Ignore lPrnSettings if 1st param PgSettings passed</param>
    Public Shared Sub Print(ByVal cTxt As String, _
                            ByVal PgSettings As tPgSettings, _
                            ByVal bPrnSettings As Boolean)

        If cTxt.Length > 0 Then

            Dim objPrint As New PrintTxtAny
            If PgSettings Is Nothing Then PgSettings = New tPgSettings
            If PgSettings IsNot Nothing Then
                ' Don't place anything
            End If

            ' Print passes True as the fourth argument, where the Preview calls pass False.
            objPrint.TxtAny(cTxt, PgSettings, False, True, bPrnSettings)
            objPrint = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Print to HisabSys.Printer.LptPrinterName
    ''' #Detect End and Start Page
    ''' #Auto space seperate to Lpt
    ''' #No Code-behind of PgSettings
    ''' </summary>
    ''' <param name="cTxt">To print</param>
    Public Shared Sub Print(ByVal cTxt As String, _
                            ByVal bPrnSettings As Boolean)

        If cTxt.Length > 0 Then

            Dim objPrint As New PrintTxtAny
            ' Nothing goes through as page settings, unlike the overload above, which substitutes
            ' a new tPgSettings.
            objPrint.TxtAny(cTxt, Nothing, False, True, bPrnSettings)
            objPrint = Nothing

        End If

    End Sub

    ''' <summary>
    ''' This will print your ctxt as is.
    ''' #Detect End and Start Page
    ''' #No auto space seperate to Lpt
    ''' #No Code-behind of PgSettings
    ''' </summary>
    ''' <param name="cTxt">To print</param>
    Public Shared Sub Print(ByVal cTxt As String)

        If cTxt.Length > 0 Then

            ' This overload goes through PrintToTextFile, not PrintTxtAny like the other Print
            ' calls.
            Dim objPrint As New PrintToTextFile
            objPrint.TxtPrint(cTxt, Nothing, False, True, False)
            objPrint = Nothing

        End If

    End Sub

#End Region

#Region "PrintDos"
    Public Shared Sub PrintDos(ByVal cTxt As String)

        If cTxt.Length > 0 Then

            Dim objLPrint As New LPrinter

            ' The printer the user chooses is kept in the shared Printer.LptPrinterName, so later
            ' calls skip the dialog. Cancelling leaves the name empty and falls through to the "No
            ' lpt printer" message.
            If Printer.LptPrinterName.Length <= 0 Then
                If objLPrint.ChoosePrinter Then Printer.LptPrinterName = objLPrint.PrinterName
            End If

            ' Chr(12) is the ASCII form feed. A failed Open shows a message and ends the method.
            If Printer.LptPrinterName.Length > 0 AndAlso Not objLPrint.Open(cTxt) Then
                MessageBox.Show("DOS fail!")
                Exit Sub
            End If

            If Printer.LptPrinterName.Length > 0 Then
                If Printer.IsPrinterON Then
                    objLPrint.Print(cTxt)
                    objLPrint.Print(Chr(12))
                Else
                    MessageBox.Show("Please attach/on your lpt printer first.", "DOS Print fail!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("No lpt printer is found to print.", "DOS Print fail!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        End If

    End Sub
#End Region

End Class
End Namespace
