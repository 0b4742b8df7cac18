' Prints or previews a single string as one page. The text travels in the PrintDocument's
' DocumentName, and pd_PrintPage3 draws it at the top-left margin with the page number above or
' below it. TxtAny chooses the standard preview dialog, the custom preview form, or direct
' printing with an optional printer dialog.
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace HisabSys.Reports
Friend Class PrintTxtAny
    Inherits PrintBase

    Public Sub TxtAny(ByVal cText As String, ByVal PgSettings As tPgSettings, Optional bCustom As Boolean = False, Optional bPrint As Boolean = False, Optional bPrnSettings As Boolean = False)

        ' An empty string is replaced with a fixed notice, so there is always something to draw.
        cText = IIf(cText <> "", cText, "Does not print any blank string !")

        Try
            Dim pd As New PrintDocument

            ' The page handler reads the text from DocumentName, so this is what gets drawn.
            pd.DocumentName = cText

            AddHandler pd.PrintPage, AddressOf pd_PrintPage3
            AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
            AddHandler pd.EndPrint, AddressOf pd_EndPrint

            If PgSettings Is Nothing Then PgSettings = New tPgSettings
            PgSettings_v = PgSettings
            pd.DefaultPageSettings = Me.PgSettings.PageSettings

            If bPrint = False Then
                If bCustom = False Then
                    Dim ppd As PrintPreviewDialog = getPrintPreviewDial()

                    ppd.Document = pd
                    If Me.PgSettings Is Nothing = False Then pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                    ppd.UseAntiAlias = True
                    ppd.ShowDialog()
                Else

                    Dim fPreview As frmPRINT_PREVIEW = CustomPreviewer(pd)
                    fPreview.lblREPORT_TITLE1.Text = Options.WinTitle

                    fPreview.FilePath = cText
                    fPreview.btnDOS.Visible = Not Me.PgSettings.HideDosPrnButton

                    fPreview.PgSettings = PgSettings

                    If Me.PgSettings Is Nothing = False Then pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize

                    fPreview.PrnRepoTypUsed = etPrnRepoTypUsed.TextAny
                    fPreview.ShowDialog()
                    fPreview.Dispose()
                    fPreview = Nothing

                End If
            Else

                If PgSettings Is Nothing = False Then pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize

                ' Printer settings from the dialog are kept only if the user clicks OK.
                If bPrnSettings = True Then
                    Dim dlg As New PrintDialog
                    dlg.PrinterSettings = pd.PrinterSettings
                    Dim res As Boolean = dlg.ShowDialog = Windows.Forms.DialogResult.OK
                    If res Then pd.PrinterSettings = dlg.PrinterSettings
                    dlg = Nothing
                End If

                If pd.PrinterSettings.IsValid Then
                    pd.Print()
                Else
                    MessageBox.Show("Printer is invalid.")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' HasMorePages is never set, so each pass draws one page. DrawString without a layout
    ''' rectangle starts a new line at each embedded line break but does not wrap long lines at the
    ''' margin.
    ''' </summary>
    Protected Overrides Sub pd_PrintPage3(sender As Object, e As PrintPageEventArgs)

        pgCount += 1
        RefPreviewForm.SetPgCount(pgCount)

        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.TopRight
                AutoPgNumbering(e, False, 0, 0)
        End Select

        Dim cText As String = sender.DocumentName
        e.Graphics.DrawString(cText, PgSettings.printFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top)

        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.BottomLeft, eAutoPgnoAlign.BottomCenter, eAutoPgnoAlign.BottomRight
                AutoPgNumbering(e, False, 0, 0)
        End Select

    End Sub

End Class
End Namespace
