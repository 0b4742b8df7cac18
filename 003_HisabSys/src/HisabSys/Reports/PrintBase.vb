' Base class for report printing that opens preview windows around a PrintDocument and stamps
' automatic page numbers on each page. The FastPreviewer and CustomPreviewer overloads build and
' configure preview forms, and the PrintDocument variant of CustomPreviewer keeps its form in a
' shared field. pd_EndPrint later calls PgDesc on that form after a preview run and records the
' finished document in PdLast. pd_BeginPrint resets the page counter, and AutoPgNumbering reads
' that counter and PgSettings to draw the number. When a text file number is set in FileNoV,
' AutoPgNumbering also writes the padded number to that file through GetPgNoFormated.
Imports System.Drawing.Printing


Namespace HisabSys.Reports
   ' Class Name       : PrintBase
   ' Written on       : Tue 03-10-2018
   ' Modified on      : Tuesday, January 04, 2022
   ' Description      : Provides print dialog & Preview Dialog Control

   ' Class Name       : PrintBase
   ' Written on       : Thu 15-11-2018
   ' Modified on      : Tuesday, March 19, 2019, Sunday, May 23, 2021, Tuesday, March 14, 2023
   ' Description      : Manages Auto Page Numbering NOn M
   Friend Class PrintBase

      ' Page Width In Char
      Friend Const PG_WIDTH80 As Integer = 80
      ''' <summary>
      ''' Together with PG_WIDTH80, these are the character line widths that GetPgNoFormated picks
      ''' by pitch: 10, 12, 15 and 17 characters per inch give 80, 96, 120 and 136.
      ''' </summary>
      Friend Const PG_WIDTH96 As Integer = 96
      Friend Const PG_WIDTH120 As Integer = 120
      Friend Const PG_WIDTH136 As Integer = 136

      ' Property Name    : LinesPerPage()
      ' Written on       : Tuesday, October 30, 2018
      ' Modified on      : Wednesday, March 30, 2022 , Saturday, December 17, 2022, Wednesday, May 24, 2023
      ' Description      : Returns No of lines (Characters) that container can hold per page
      '                    Dos emulation : This value do not specify no of actual chars per line
      '                      eg. 66 = No of lines can be printed on the single page on DOS
      ' Usage            : MyBase.LinesPerPage should be called from derived class
      Protected LinesPerPage_v As Int32 = 0
      ''' <summary>
      ''' Returns the protected backing field, which starts at 0.
      ''' </summary>
      ReadOnly Property LinesPerPage() As Integer
         Get
            Return LinesPerPage_v
         End Get
      End Property

      ' Myprnting Document
      Private myPrnDoc_v As String
      ''' <summary>
      ''' DefaultValue only informs designers and serializers; the backing field itself starts as
      ''' Nothing.
      ''' </summary>
      <System.ComponentModel.DefaultValue("")> _
       Public Property myPrnDoc() As String
         Get
            Return myPrnDoc_v
         End Get
         Set(ByVal value As String)
            myPrnDoc_v = value
         End Set
      End Property

      ' Default Paper Size
      Private defaultPaperSize_v As PaperSize = oLIB.Systems.BillPaperSize
      ''' <summary>
      ''' Seeded from oLIB.Systems.BillPaperSize when the instance is created; defaPageSettings
      ''' reads BillPaperSize directly, so changing this property does not affect it.
      ''' </summary>
      Public Property defaultPaperSize() As PaperSize
         Get
            Return defaultPaperSize_v
         End Get
         Set(ByVal value As PaperSize)
            defaultPaperSize_v = value
         End Set
      End Property

      ' Default Page Settings
      ReadOnly Property defaPageSettings() As PageSettings
         Get
            ' A new PageSettings is built on every read, so changes a caller makes to the returned
            ' object are not kept; only the left and top margins are set to 0.
            Dim pgSet As New Printing.PageSettings
            With pgSet
               .PaperSize = oLIB.Systems.BillPaperSize
               .PaperSource = New Printing.PaperSource
               .Landscape = False
               With .Margins
                  .Left = 0
                  .Top = 0
               End With
            End With
            Return pgSet
         End Get
      End Property
      ''' <summary>
      ''' Holds the auto page number options, print font and paper dimensions that AutoPgNumbering
      ''' and vvvv read.
      ''' </summary>
      Protected PgSettings_v As tPgSettings
      ReadOnly Property PgSettings() As tPgSettings
         Get
            Return PgSettings_v
         End Get
      End Property

      ''' <summary>
      ''' Nothing until pd_EndPrint stores the document that last finished printing or previewing.
      ''' </summary>
      Private PdLast_v As PrintDocument = Nothing
      ReadOnly Property PdLast() As PrintDocument
         Get
            Return PdLast_v
         End Get
      End Property

      ''' <summary>
      ''' Passes the title "Preview" and a Nothing size, so the dialog opens maximised.
      ''' </summary>
      Function FastPreviewer(ByVal pd As PrintDocument) As CoolPrintPreviewDialog
         Return FastPreviewer("Preview", pd, Nothing)
      End Function
      ''' <summary>
      ''' Comparing a Size with Nothing tests it against the default (0,0), so an empty size also
      ''' maximises the window; otherwise the given size is applied at 100% zoom with antialiasing.
      ''' </summary>
      Shared Function FastPreviewer _
         (winTitle As String, pd As Printing.PrintDocument, siz As Size) As CoolPrintPreviewDialog
         Dim dlg As CoolPrintPreviewDialog = ZENVAREX.DialogTo.FastPreviewer()
         With dlg
            .Icon = SystemData.Master.Icon
            .Text = winTitle
            .Document = pd
            With ._preview
               .Zoom = 1
               .UseAntiAlias = True
            End With
            If siz = Nothing Then
               .WindowState = FormWindowState.Maximized
            Else
               .Size = siz
            End If
         End With
         Return dlg
      End Function

      ''' <summary>
      ''' Opens a maximised preview titled "Preview" with an empty file path.
      ''' </summary>
      Shared Function CustomPreviewer() As frmPRINT_PREVIEW
         Return CustomPreviewer("Preview", "", Nothing)
      End Function

      ''' <summary>
      ''' The document name becomes the title, and the PrintDocument overload then writes that same
      ''' title back into DocumentName.
      ''' </summary>
      Function CustomPreviewer(ByVal pd As PrintDocument) As frmPRINT_PREVIEW
         Return CustomPreviewer(pd.DocumentName, pd, Nothing)
      End Function
      ''' <summary>
      ''' File-based variant sets FilePath instead of a document and does not update Ref_v, so
      ''' pd_EndPrint never reaches a form created here.
      ''' </summary>
      Shared Function CustomPreviewer(winTitle As String, filePath As String, siz As Size) As frmPRINT_PREVIEW
         ' Create PrintPreviewDialog
         Dim frm As New frmPRINT_PREVIEW
         With frm
            .Icon = SystemData.Master.Icon
            .Text = winTitle
            .lblREPORT_TITLE1.Text = winTitle
            .FilePath = filePath
            With .PrintPreviewControl1
               .Zoom = 1
               .UseAntiAlias = True
            End With
            If siz = Nothing Then
               .WindowState = FormWindowState.Maximized
            Else
               .Size = siz
            End If
         End With
         Return frm
      End Function
      ''' <summary>
      ''' Gives access to the form from the latest PrintDocument CustomPreviewer call; pd_EndPrint
      ''' calls PgDesc on it after preview runs.
      ''' </summary>
      Protected Shared ReadOnly Property RefPreviewForm() As frmPRINT_PREVIEW
         Get
            Return Ref_v
         End Get
      End Property
      ''' <summary>
      ''' Shared by all instances and created when the type initialises, so RefPreviewForm returns a
      ''' form even before any previewer has been built.
      ''' </summary>
      Private Shared Ref_v As New frmPRINT_PREVIEW
      Shared Function CustomPreviewer(winTitle As String, pd As Printing.PrintDocument _
                                      , siz As Size) As frmPRINT_PREVIEW
         ' Create PrintPreviewDialog
         Dim frm As New frmPRINT_PREVIEW
         ' Stored before configuration so pd_EndPrint can reach this form; a later call replaces
         ' it, leaving only the newest preview to receive PgDesc.
         Ref_v = frm
         With frm
            .Icon = SystemData.Master.Icon
            .Text = winTitle
            .lblREPORT_TITLE1.Text = winTitle
            With .PrintPreviewControl1
               .Zoom = 1
               ' The window title overwrites the document's own name before the document is
               ' attached.
               pd.DocumentName = winTitle
               .Document = pd
               .UseAntiAlias = True
            End With
            If siz = Nothing Then
               .WindowState = FormWindowState.Maximized
            Else
               .Size = siz
            End If
         End With
         Return frm
      End Function

      ''' <summary>
      ''' The dialog has a fixed 900×2000 client size, a 400×600 minimum and 100% zoom, but no
      ''' document, so the caller must assign Document before showing it.
      ''' </summary>
      Protected Function getPrintPreviewDial() As PrintPreviewDialog
         Dim dlg As New PrintPreviewDialog
         With dlg
            .ClientSize = New Size(900, 2000)
            .PrintPreviewControl.Zoom = 1
            .MinimumSize = New Size(400, 600)
            .UseAntiAlias = True
         End With
         Return dlg
      End Function


      ' RETURNS : 1 if Page No Printed Successfully
      '           0 if no page no printed
      ' Modified on      : Thursday, June 22, 2023
      '                    Monday, July 10, 2023
      '                    Tuesday, July 11, 2023
      '                    Wednesday, October 04, 2023 [NEW PARAMETER  bNoDosPage]
      Protected Function AutoPgNumbering(e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal bNoDosPage As Boolean = False, Optional ByRef Y1 As Integer = 0, Optional ByRef H1 As Single = 0) As Int32
         ' Stays 0 when automatic numbering is switched off or page 1 is skipped.
         Dim retVal As Integer = 0
         If PgSettings.AutoPgNo.SwithOn Then
            ' Skip Page 1
            If pgCount = 1 AndAlso PgSettings.AutoPgNo.SkipPage1 Then Return retVal

            ' 1. Compute PgNo
            Dim nPgNo As String = PgSettings.AutoPgNo.Prefix
            ' Prefix and number are joined by one space only when a prefix exists: prefix "Page"
            ' with page 3 gives "Page 3", and an empty prefix gives "3".
            nPgNo += IIf(PgSettings.AutoPgNo.Prefix.Length > 0, " ", "")
            nPgNo += pgCount.ToString.Trim
            nPgNo = nPgNo.Trim
            ' The N of M form replaces the plain text entirely, e.g. "Page 3 / 10" with
            ' nTotalPages at 10.
            If PageNumberNOfM_v Then
               nPgNo = PgSettings.AutoPgNo.Prefix
               nPgNo += IIf(PgSettings.AutoPgNo.Prefix.Length > 0, " ", "")
               nPgNo += pgCount.ToString.Trim + " / " + nTotalPages.ToString.Trim
               nPgNo = nPgNo.Trim
            End If

            ' 2. Compute PgNoWidth
            Dim nPgNoWidth As Integer = CInt(e.Graphics.MeasureString(nPgNo, PgSettings.printFont).Width)

            ' 3. Compute Horizontal Align
            Dim nHoriAlign As eHoriAlign = eHoriAlign.Left
            ' Defaults to the top-left margin corner, which is kept if Align matches none of the
            ' cases.
            Dim nPgNoX1 As Integer = e.MarginBounds.Left, nPgNoY1 As Integer = e.MarginBounds.Top
            Select Case PgSettings.AutoPgNo.Align
               Case eAutoPgnoAlign.TopLeft
                  nPgNoX1 = e.MarginBounds.Left + PgSettings.AutoPgNo.AdjustX
                  nPgNoY1 = e.MarginBounds.Top + PgSettings.AutoPgNo.AdjustY
                  nHoriAlign = eHoriAlign.Left
               Case eAutoPgnoAlign.TopCenter
                  nPgNoX1 = e.MarginBounds.Left + CInt((e.MarginBounds.Width - nPgNoWidth) / 2) - CInt((nPgNoWidth / 2)) _
                                 + PgSettings.AutoPgNo.AdjustX
                  nPgNoY1 = e.MarginBounds.Top + PgSettings.AutoPgNo.AdjustY
                  nHoriAlign = eHoriAlign.Center
               Case eAutoPgnoAlign.TopRight
                  nPgNoX1 = e.MarginBounds.Left + e.MarginBounds.Width - nPgNoWidth _
                                 + PgSettings.AutoPgNo.AdjustX
                  nPgNoY1 = e.MarginBounds.Top + PgSettings.AutoPgNo.AdjustY
                  nHoriAlign = eHoriAlign.Right
               Case eAutoPgnoAlign.BottomLeft
                  nPgNoX1 = e.MarginBounds.Left + PgSettings.AutoPgNo.AdjustX
                  ' Bottom positions sit one font line above the bottom margin edge: a margin top
                  ' of 100, height 900 and line height 20 give 980.
                  nPgNoY1 = e.MarginBounds.Top + e.MarginBounds.Height - PgSettings.printFont.GetHeight(e.Graphics)
                  nHoriAlign = eHoriAlign.Left
               Case eAutoPgnoAlign.BottomCenter
                  nPgNoX1 = e.MarginBounds.Left + CInt((e.MarginBounds.Width - nPgNoWidth) / 2) - CInt((nPgNoWidth / 2)) _
                                 + PgSettings.AutoPgNo.AdjustX
                  nPgNoY1 = e.MarginBounds.Top + e.MarginBounds.Height - PgSettings.printFont.GetHeight(e.Graphics)
                  nHoriAlign = eHoriAlign.Center
               Case eAutoPgnoAlign.BottomRight
                  nPgNoX1 = e.MarginBounds.Right - nPgNoWidth _
                                 + PgSettings.AutoPgNo.AdjustX
                  nPgNoY1 = e.MarginBounds.Top + e.MarginBounds.Height - PgSettings.printFont.GetHeight(e.Graphics)
                  nHoriAlign = eHoriAlign.Right
            End Select

            ' 4. Print page number 
            If FileNoV > -1 Then
               With New tDosTbl(PgSettings)
                  Dim rect As New Rectangle(e.MarginBounds.Left, nPgNoY1, e.MarginBounds.Right - e.MarginBounds.Left, 20)

                  ' Color.Empty means no colour was chosen, so black is used; any other colour
                  ' gets a temporary brush that is disposed right after drawing.
                  If PgSettings.AutoPgNo.Color = Color.Empty Then
                     e.Graphics.DrawString(nPgNo.Trim, PgSettings.printFont, System.Drawing.Brushes.Black, rect, .GetSf(nHoriAlign))
                  Else
                     Using bm As New SolidBrush(PgSettings.AutoPgNo.Color)
                        e.Graphics.DrawString(nPgNo.Trim, PgSettings.printFont, bm, rect, .GetSf(nHoriAlign))
                     End Using
                  End If
                  retVal = 1
               End With
            Else
               ' Define a StringFormat and a RectangleF for the string drawing:
               Dim sf As New StringFormat()
               Select Case PgSettings.AutoPgNo.Align
                  Case eAutoPgnoAlign.TopLeft
                     sf.LineAlignment = StringAlignment.Near
                     sf.Alignment = StringAlignment.Near
                  Case eAutoPgnoAlign.TopCenter
                     sf.LineAlignment = StringAlignment.Near
                     sf.Alignment = StringAlignment.Center
                  Case eAutoPgnoAlign.TopRight
                     sf.LineAlignment = StringAlignment.Near
                     sf.Alignment = StringAlignment.Far
                  Case eAutoPgnoAlign.BottomLeft
                     sf.LineAlignment = StringAlignment.Far
                     sf.Alignment = StringAlignment.Near
                  Case eAutoPgnoAlign.BottomCenter
                     sf.LineAlignment = StringAlignment.Far
                     sf.Alignment = StringAlignment.Center
                  Case eAutoPgnoAlign.BottomRight
                     sf.LineAlignment = StringAlignment.Far
                     sf.Alignment = StringAlignment.Far
               End Select

               ' Draw the string:
               Dim rf As RectangleF = e.MarginBounds
               If PgSettings.AutoPgNo.Color = Color.Empty Then
                  e.Graphics.DrawString(nPgNo, PgSettings.printFont, Brushes.Black, rf, sf)
               Else
                  Using bm As New SolidBrush(PgSettings.AutoPgNo.Color)
                     e.Graphics.DrawString(nPgNo, PgSettings.printFont, bm, rf, sf)
                  End Using
               End If

               retVal = 1
               ' The ByRef outputs report the top of the margin box, not the drawn line, even for
               ' bottom alignment, plus the measured text height.
               Y1 = CInt(rf.Y)
               H1 = e.Graphics.MeasureString(nPgNo, PgSettings.printFont).Height
               sf.Dispose()

            End If


            ' 5. Add PgNo in the print table
            If Not bNoDosPage Then
               If FileNoV > -1 Then
                  ' GetPgNoFormated is responsible to display Header PgNo AT lIne 1
                  PrintLine(FileNoV, GetPgNoFormated(nPgNo))
                  retVal = 1
               End If
            End If
         End If
         Return retVal
      End Function

      ''' <summary>
      ''' Pads with leading spaces to place the number within a character line; at CPI10, "Page 3"
      ''' (6 characters) gets 37 spaces when centred and 74 when right-aligned. The text must not
      ''' exceed the line width, because Space rejects a negative count.
      ''' </summary>
      Private Function GetPgNoFormated(cPgNo As String) As String
         ' Normalize Page No Col Width
         Dim PageWidth As Integer = PG_WIDTH80
         ' Pitch_v defaults to CPI10, and any pitch not listed keeps the 80-character width.
         Select Case Pitch_v
            Case eDotPitch.CPI10
               PageWidth = PG_WIDTH80
            Case eDotPitch.CPI12
               PageWidth = PG_WIDTH96
            Case eDotPitch.CPI15
               PageWidth = PG_WIDTH120
            Case eDotPitch.CPI17
               PageWidth = PG_WIDTH136
         End Select

         Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.BottomLeft
            Case eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.BottomCenter
               cPgNo = Space(CInt((PageWidth - cPgNo.Length) / 2)) + cPgNo
            Case eAutoPgnoAlign.TopRight, eAutoPgnoAlign.BottomRight
               cPgNo = Space(PageWidth - cPgNo.Length) + cPgNo
         End Select

         Return cPgNo
      End Function
      Friend ReadOnly Property PageCount() As Int32
         Get
            ' Returns pgCount, the page counter that pd_BeginPrint resets to 0.
            Return (If(IsDBNull(pgCount), -1, pgCount))
         End Get
      End Property

      ' Member Variables
      Protected pgCount As Int32
      ''' <summary>
      ''' pd_EndPrint sets this to True, and pd_BeginPrint does not clear it.
      ''' </summary>
      Protected bEndPrint As Boolean = False
      Private PageNumberNOfM_v As Boolean = False
      Private nTotalPages As Integer = 0
      Protected cFileNm As String = ""
      ''' <summary>
      ''' FileNoV of -1 means no text file is open; any other value makes AutoPgNumbering draw in
      ''' the strip layout and write the number to that file.
      ''' </summary>
      Protected FileNoV As Int32 = -1, nRollback As Int32 = 0

      Protected Pitch_v As eDotPitch = eDotPitch.CPI10

      ' ============================================================================  
      '                 GETREPORT PRINTING DOCUMENT
      ' ============================================================================  
      Protected Overridable Sub pd_BeginPrint(sender As System.Object, e As System.Drawing.Printing.PrintEventArgs)
         ' Resetting here makes numbering restart whenever the same document is rendered again,
         ' for example preview followed by print.
         pgCount = 0
         nRollback = 0
      End Sub
      Protected Overridable Sub pd_EndPrint _
         (sender As System.Object, e As System.Drawing.Printing.PrintEventArgs)
         ' Only preview runs refresh the shared preview form; the sender must be a PrintDocument,
         ' otherwise CType throws InvalidCastException.
         If e.PrintAction = Drawing.Printing.PrintAction.PrintToPreview Then RefPreviewForm.PgDesc()
         PdLast_v = CType(sender, PrintDocument)
         bEndPrint = True
      End Sub
      Protected Overridable Sub pd_PrintPage3(sender As System.Object _
         , e As System.Drawing.Printing.PrintPageEventArgs)
      End Sub

      ''' <summary>
      ''' Builds a white bitmap the size of the paper at the printer's resolution: 600 DPI and 8.5
      ''' inches give 5100 pixels. It then shows the draw count, which is 1, in a message box.
      ''' </summary>
      Protected Sub vvvv(ps As Printing.PrinterSettings)
         Dim drawCount As Integer = 0
         Using mg As Graphics = ps.CreateMeasurementGraphics
            Using bmp As New Bitmap(CInt(mg.DpiX * PgSettings.GetPaperWidthInch) _
                                    , CInt(mg.DpiY * PgSettings.GetPaperHeightInch))
               Using g As Graphics = Graphics.FromImage(bmp)
                  g.Clear(Color.White)
                  drawCount += 1
               End Using

            End Using
         End Using

         MessageBox.Show(drawCount.ToString)

      End Sub

   End Class
End Namespace
