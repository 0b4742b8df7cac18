' Prints or previews one picture, taken either from a file path or from an Image object, through a
' PrintDocument. The two PictPrint overloads store the picture in the shared bmp field and the
' page settings in PgSettings_v. They then attach pd_PrintPage3 for the whole picture or
' pd_PrintPage44 for a chosen region, along with the base BeginPrint and EndPrint handlers.
' pd_PrintPage3 either fits the picture on one page or splits it into tiles over several pages,
' keeping its position in WiDone, HiDone and prntiParts between calls. Dispose releases the
' picture.
Namespace HisabSys.Reports
Partial Class PrintImageFile : Inherits PrintBase : Implements IDisposable

    ''' <summary>
    ''' The picture being printed, shared by both PictPrint overloads and both page handlers, and
    ''' released by Dispose.
    ''' </summary>
    Private bmp As Bitmap
    ''' <summary>
    ''' Used only in tiled mode: WiDone and HiDone are the column and row of the next tile, and
    ''' prntiParts counts the tiles drawn so far. All three go back to zero after the last tile, so
    ''' the next print run starts at the top-left.
    ''' </summary>
    Private WiDone, HiDone, prntiParts As Integer

    Public Sub New()
        bmp = Nothing
        WiDone = 0 : HiDone = 0 : prntiParts = 0
    End Sub

    ''' <summary>
    ''' bmp is disposed only when called with True, which the public Dispose does. The field is
    ''' cleared either way, so a later PictPrint on the file overload loads the picture again.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If (bmp IsNot Nothing) Then
                    bmp.Dispose()
                End If
            End If
            ' free your own resources (unmanaged objects)
            ' set large fields to null
            bmp = Nothing 
        End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    ''' <summary>
    ''' The file is read into bmp only while bmp is Nothing, so a second call on the same instance
    ''' reuses the picture already held instead of reading pictFile. With bPrint False it previews,
    ''' using the stock dialog or, if bCustom is set, the program's own preview form. With bPrint
    ''' True it prints, after an optional printer dialog. Errors are shown in a message box, not
    ''' thrown.
    ''' </summary>
    Sub PictPrint(ByVal pictFile As String, ByVal PgSettings As tPgSettings, Optional ByVal bPartPic As Boolean = False, _
                       Optional ByVal bCustom As Boolean = False, Optional ByVal bPrint As Boolean = False, _
                                                            Optional ByVal bPrnSettings As Boolean = False)
        If System.IO.File.Exists(pictFile) Then
            Try
                If bmp Is Nothing Then
                    bmp = New Drawing.Bitmap(pictFile)
                    If bmp.Width > bmp.Height Then 
                    End If 
                End If              
                    ' A missing settings object is replaced by a default tPgSettings before it is
                    ' stored, so the code below always has settings to read.
                    If PgSettings Is Nothing Then PgSettings = New tPgSettings
                    PgSettings_v = PgSettings
                
                ' Rotation applies only to the whole picture, and only when iRotate is set and the
                ' picture is wider than tall. RotateFlip changes bmp itself, so the turned picture
                ' stays in bmp for later calls on this instance.
                If Not bPartPic Then
                    If Me.PgSettings.iRotate Then
                        If bmp.Width > bmp.Height Then _
                            bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
                   End If
                End If

                ' --2013 v3--Here onwards source /codes from the Microsoft article: Printing Images
                Try
                Dim pd As New Printing.PrintDocument()
                    pd.DocumentName = pictFile

                    ' Part mode prints one region on a single page. Whole mode fits the picture to
                    ' one page or splits it into tiles.
                    If bPartPic Then
                       AddHandler pd.PrintPage, AddressOf pd_PrintPage44
                    Else 
                        AddHandler pd.PrintPage, AddressOf pd_PrintPage3
                    End If

                    AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
                    AddHandler pd.EndPrint, AddressOf pd_EndPrint
                    ' The page settings are set on the document before any dialog opens, so
                    ' preview and printing use the same paper and margins.
                    pd.DefaultPageSettings = Me.PgSettings.PageSettings

                    If Not bPrint Then
                        If Not bCustom Then
                            Dim prtDia As PrintPreviewDialog = getPrintPreviewDial()
                            prtDia.Document = pd
                            If Me.PgSettings IsNot Nothing Then _
                                pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                            prtDia.UseAntiAlias = True
                            prtDia.ShowDialog()
                        Else
                            ' The custom form is told the file path and whether a whole file or a
                            ' part of it is shown.
                            Dim frm As frmPRINT_PREVIEW = CustomPreviewer(pd)
                            frm.lblREPORT_TITLE1.Text = Options.WinTitle
                            frm.FilePath = pictFile
                            frm.PrnRepoTypUsed = etPrnRepoTypUsed.ImageFile
                            If bPartPic Then frm.PrnRepoTypUsed = etPrnRepoTypUsed.ImagePart
                            frm.PgSettings = PgSettings
                            If Me.PgSettings IsNot Nothing Then _
                                pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                            frm.ShowDialog() : frm.Dispose() : frm = Nothing
                        End If
                    Else
                        If PgSettings IsNot Nothing Then pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize
                        ' The printer chosen in the dialog is kept only when the user presses OK.
                        ' Cancel leaves the document's own printer settings.
                        If bPrnSettings Then
                            With New PrintDialog()
                                .PrinterSettings = pd.PrinterSettings
                                If .ShowDialog() = DialogResult.OK Then pd.PrinterSettings = .PrinterSettings
                            End With
                        End If
                        ' An unusable printer is reported with a message instead of starting the
                        ' print.
                        If pd.PrinterSettings.IsValid Then
                            pd.Print()
                        Else : MessageBox.Show("Printer is invalid.")
                        End If
                    End If
                    
                Finally
                End Try
            Catch ex As Exception : MessageBox.Show(ex.Message)
            End Try
        Else : MessageBox.Show("Does not exist the file: " & pictFile, "Print Preview [Picture]")
        End If ' System.IO.File.Exists(pictFile)
    End Sub

    ''' <summary>
    ''' Same flow as the file overload, but the caller hands over an Image. The Image becomes bmp,
    ''' and Dispose later releases it. Assigning it to a Bitmap variable fails for an Image that is
    ''' not a Bitmap, and the catch below shows that error.
    ''' </summary>
    Sub PictPrint(ByVal img As Image, ByVal PgSettings As tPgSettings, Optional ByVal bPartPic As Boolean = False, _
                       Optional ByVal bCustom As Boolean = False, Optional ByVal bPrint As Boolean = False, _
                                                            Optional ByVal bPrnSettings As Boolean = False)
        If img IsNot Nothing Then
                If PgSettings Is Nothing Then PgSettings = New tPgSettings
                PgSettings_v = PgSettings
             Try
                Dim newBmp As Bitmap = img
                ' A picture held from an earlier call is disposed unless it is the very object
                ' passed in, so handing in the same image twice does not destroy it.
                If bmp IsNot Nothing AndAlso bmp IsNot newBmp Then bmp.Dispose()
                bmp = newBmp
                ' --2013 v3--Here onwards source /codes from the Microsoft article: Printing Images
                Try
                Dim pd As New Printing.PrintDocument()
                ' There is no file here, so the document gets a fixed name.
                pd.DocumentName = "bmp"

                    If bPartPic Then
                       AddHandler pd.PrintPage, AddressOf pd_PrintPage44
                    Else
                        AddHandler pd.PrintPage, AddressOf pd_PrintPage3
                    End If

                    AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
                    AddHandler pd.EndPrint, AddressOf pd_EndPrint
                    pd.DefaultPageSettings = Me.PgSettings.PageSettings

                    If Not bPrint Then
                        If Not bCustom Then
                            Dim prtDia As PrintPreviewDialog = getPrintPreviewDial() 
                            prtDia.Document = pd
                            If Me.PgSettings IsNot Nothing Then _
                                pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                            prtDia.UseAntiAlias = True
                            prtDia.ShowDialog()
                        Else
                            Dim frm As frmPRINT_PREVIEW = CustomPreviewer(pd)
                            frm.lblREPORT_TITLE1.Text = Options.WinTitle
                            ' The preview form is told the source is an in-memory bitmap, or a
                            ' part of one.
                            frm.PrnRepoTypUsed = etPrnRepoTypUsed.Bmp
                            If bPartPic Then frm.PrnRepoTypUsed = etPrnRepoTypUsed.BmpPart
                            frm.PgSettings = PgSettings
                            If Me.PgSettings IsNot Nothing Then _
                                pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                            frm.ShowDialog() : frm.Dispose() : frm = Nothing
                        End If
                    Else
                        If PgSettings IsNot Nothing Then pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize
                        If bPrnSettings Then
                            With New PrintDialog()
                                .PrinterSettings = pd.PrinterSettings
                                If .ShowDialog() = DialogResult.OK Then pd.PrinterSettings = .PrinterSettings
                            End With
                        End If
                        If pd.PrinterSettings.IsValid Then
                            pd.Print()
                        Else : MessageBox.Show("Printer is invalid.")
                        End If
                    End If
                Finally
                End Try
            Catch ex As Exception : MessageBox.Show(ex.Message)
            End Try
        Else : MessageBox.Show("Does not exist the image.", "Print Preview [Picture]")
        End If
    End Sub

    ''' <summary>
    ''' Runs once per page. It counts the page, reports the count to the preview form, and then
    ''' either scales the picture to one page or prints the next tile.
    ''' </summary>
    Protected Overrides Sub pd_PrintPage3(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            pgCount += 1
            RefPreviewForm.SetPgCount(pgCount)
            Select Case PgSettings.AutoPgNo.Align
            End Select
            Dim FileName As String = sender.DocumentName
            If (bmp Is Nothing) Then
            End If

            If pgCount = 1 Then 
            End If
            If PgSettings.iScaled Then
                ' Adjust the size of the image to the page to print on. ' Scale the bitmap to fit the page to print on/fir to the page area.
                Dim scaleWi As Double = e.MarginBounds.Width / bmp.Width
                Dim scaleHi As Double = e.MarginBounds.Height / bmp.Height
                Dim scale As Double = If(scaleWi < scaleHi, scaleWi, scaleHi)

                ' Assigning a Double to an Integer rounds to the nearest whole number.
                Dim WidFit As Integer = bmp.Width * scale : Dim HiFit As Integer = bmp.Height * scale
                e.Graphics.DrawImage(bmp, e.MarginBounds.Left, e.MarginBounds.Top, WidFit, HiFit)
                    Select Case PgSettings.AutoPgNo.Align
                    End Select
                    AutoPgNumbering(e)   
                e.HasMorePages = False
            Else 
                ' Tiled mode. This rectangle is the margin area on the page, and each tile is
                ' drawn into it.
                Dim src As New Rectangle(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
                ' This is rounded to the nearest whole number, not truncated, and is at least one. For example, a
                ' picture 2000 wide on paper 850 wide gives 2.35, so two tiles across.
                Dim WiParts As Integer = Math.Max(1, CInt(bmp.Size.Width / e.PageSettings.PaperSize.Width))
                Dim HiParts As Integer = Math.Max(1, CInt(bmp.Size.Height / e.PageSettings.PaperSize.Height)) : Dim totPgs As Integer = HiParts * WiParts

                Dim unit As GraphicsUnit = GraphicsUnit.Pixel ' Drawing section

                ' The slice of bmp for this tile starts whole paper widths and heights further
                ' along for each column and row already done. With margin left 100, paper width
                ' 850 and WiDone 1, numW is 950.
                Dim numW As Integer = e.MarginBounds.Left + (e.PageSettings.PaperSize.Width * WiDone)
                Dim numH As Integer = e.MarginBounds.Top + (e.PageSettings.PaperSize.Height * HiDone)
                ' The slice size is the paper size plus the column or row index, because 1 *
                ' (WiDone) adds the index itself. For the second column that is 850 + 1 = 851.
                Dim numW0 As Integer = e.PageSettings.PaperSize.Width + 1 * (WiDone)
                Dim numH0 As Integer = e.PageSettings.PaperSize.Height + 1 * (HiDone)
                ' In this DrawImage overload, src is the destination on the page, and the four
                ' numbers are the pixel region read from bmp. That region is stretched into the
                ' margin area.
                e.Graphics.DrawImage(bmp, src, numW, numH, numW0, numH0, unit)
                ' Tiles go row by row. With WiParts 2 the order is (0,0), (1,0), (0,1), (1,1).
                If (WiDone = WiParts - 1) Then
                    WiDone = 0 : HiDone += 1
                Else
                    WiDone += 1
                End If
                prntiParts += 1
                    Select Case PgSettings.AutoPgNo.Align
                    End Select
                    AutoPgNumbering(e)  
                
                ' After the last tile, HasMorePages stops the run and the counters are reset, so a
                ' second run, such as printing from the preview, starts again at the first tile.
                ' Otherwise HasMorePages asks for another PrintPage call.
                If prntiParts = totPgs Then
                    e.HasMorePages = False : prntiParts = 0 : WiDone = 0 : HiDone = 0
                Else
                    e.HasMorePages = True
                End If ' ===End if prntiParts = totPgs===
            End If 
    End Sub

    ''' <summary>
    ''' Prints one region of bmp, enlarged or shrunk to fit the margin area, on exactly one page.
    ''' The page number is drawn before the picture for top alignments and after it for bottom
    ''' alignments.
    ''' </summary>
    Private Sub pd_PrintPage44(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        pgCount += 1
        RefPreviewForm.SetPgCount(pgCount)
        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.TopRight
                AutoPgNumbering(e)
        End Select

        Dim cb As Drawing.Graphics.DrawImageAbort = _
            New Drawing.Graphics.DrawImageAbort(AddressOf Me.DrawImageCallback1)

        If (bmp Is Nothing) Then
        End If
        
        Dim UsersPixels As New Rectangle(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' The region's top-left corner in picture pixels comes from iPoint.
        Dim src_Left As Integer = PgSettings.iPoint.X
        Dim src_Top As Integer = PgSettings.iPoint.Y
        Dim src_Width As Integer
        Dim src_Hight As Integer

        ' VB's / operator divides as floating point, so 25 gives 0.25. A 2000x1500 picture then
        ' yields a 500x375 region.
        If PgSettings.iPercent > 0 Then
            ' just  For converted to percentage length (eg: 1 inch = 300 dot-perfect borders have 300 dots, not 3 dots, so it is to shrink in/scale down)
            src_Width = bmp.Size.Width * (PgSettings.iPercent / 100)
            src_Hight = bmp.Size.Height * (PgSettings.iPercent / 100)
        Else
            ' Without a percentage, iSize gives the region, limited to the picture's size. A
            ' requested width of 1000 on an 800-wide picture gives 800.
            If bmp.Size.Width >= PgSettings.iSize.Width Then 
                src_Width = PgSettings.iSize.Width
            Else
                src_Width = bmp.Size.Width
            End If

            If bmp.Size.Height >= PgSettings.iSize.Height Then 
                src_Hight = PgSettings.iSize.Height
            Else
                src_Hight = bmp.Size.Height
            End If
        End If

        Dim unit As GraphicsUnit = GraphicsUnit.Pixel

        Dim scaleWi As Double = e.MarginBounds.Width / bmp.Width
        scaleWi = e.MarginBounds.Width / src_Width

        Dim scaleHi As Double = e.MarginBounds.Height / bmp.Height
        scaleHi = e.MarginBounds.Height / src_Hight

        ' The smaller ratio lets the region fit both ways. A margin area of 650x900 and a region
        ' of 500x375 give 1.3 and 2.4, so the region is drawn 650 wide and 487.5, rounded to 488,
        ' high.
        Dim scale As Double = If(scaleWi < scaleHi, scaleWi, scaleHi)

        Dim DestAreaFit As Rectangle = New Rectangle(e.MarginBounds.Left, e.MarginBounds.Top, (src_Width * scale), (src_Hight * scale))

        e.Graphics.DrawImage(bmp, DestAreaFit, src_Left, src_Top, src_Width, src_Hight, unit)

        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.BottomLeft, eAutoPgnoAlign.BottomCenter, eAutoPgnoAlign.BottomRight
                AutoPgNumbering(e) 
        End Select

        ' Part mode never asks for a further page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Returns True only when the pointer passed in is zero, and False otherwise. For a
    ''' DrawImageAbort callback, True means drawing should stop.
    ''' </summary>
    Private Function DrawImageCallback1(ByVal callBackData As IntPtr) As Boolean
        If callBackData.Equals(IntPtr.Zero) Then Return True
        Return False
    End Function

End Class
End Namespace
