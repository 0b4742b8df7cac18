' Page and preview settings for one print job, mostly thin views over a single PageSettings object
' that each instance creates for itself. Paper size, margins and the printable rectangle are read
' from and written to that object in hundredths of an inch, with helpers that convert to inches
' and millimetres. The other properties hold layout and preview options (image point and size,
' rotation, scaling, zoom, page grid, page numbering, PTO footer) for other printing code to read.
' DrawPTO is called from a page-print handler to draw the footer, and IsPrinted can be set only
' from inside the assembly, through Printed.
Imports System.Drawing.Printing


Namespace HisabSys.Reports


    Public Class tPgSettings

        Private IsPrinted_v As Boolean = False
        Public ReadOnly Property IsPrinted() As Boolean
            Get
                Return IsPrinted_v
            End Get
        End Property
        ''' <summary>
        ''' Assembly-only setter, so printing code can record a finished print while outside callers
        ''' can only read IsPrinted.
        ''' </summary>
        Friend WriteOnly Property Printed() As Boolean
            Set(value As Boolean)
                IsPrinted_v = value
            End Set
        End Property

        Private printFont_v As Font = Nothing
        Public Property printFont() As Font
            Get
                ' With no font set, each read returns a newly built 10-point Lucida Console. The
                ' default is never cached, so two reads give two distinct Font objects.
                If printFont_v Is Nothing Then
                    Return New Font("Lucida Console", 10, System.Drawing.FontStyle.Regular)
                Else
                    Return printFont_v
                End If
            End Get
            Set(value As Font)
                printFont_v = value
            End Set
        End Property

        ''' <summary>
        ''' Builds a new tPapers on every access.
        ''' </summary>
        Public Shared ReadOnly Property Papers() As tPapers
            Get
                Return New tPapers
            End Get
        End Property

        Public ReadOnly Property PaperCurrent() As PaperSize
            Get
                Return PageSettings.PaperSize
            End Get
        End Property
        Public Function PaperCreate(ByVal PaperNm As String, ByVal w As Integer, ByVal h As Integer) As PaperSize
            Return New PaperSize(PaperNm, w, h)
        End Function

        ''' <summary>
        ''' Paper size minus the margins, in hundredths of an inch; an 850 by 1100 paper with Normal
        ''' margins of 25 gives a rectangle at (25, 25) sized 800 by 1050. Margins larger than the
        ''' paper give a negative width or height.
        ''' </summary>
        Public ReadOnly Property PrintableRectangle() As Rectangle
            Get
                Dim R As Rectangle = New Rectangle(PageSettings.Margins.Left, PageSettings.Margins.Top _
                                     , PageSettings.PaperSize.Width - PageSettings.Margins.Left - PageSettings.Margins.Right _
                                     , PageSettings.PaperSize.Height - PageSettings.Margins.Top - PageSettings.Margins.Bottom)
                Return R
            End Get
        End Property

        Public ReadOnly Property PrinterSettings() As PrinterSettings
            Get
                Return PageSettings.PrinterSettings
            End Get
        End Property

        ''' <summary>
        ''' PaperSize is stored in hundredths of an inch, so a width of 850 gives 8.5.
        ''' </summary>
        Public Function GetPaperWidthInch() As Double
            Return PageSettings.PaperSize.Width / 100
        End Function
        Public Function GetPaperHeightInch() As Double
            Return PageSettings.PaperSize.Height / 100
        End Function
        ''' <summary>
        ''' One hundredth of an inch is 0.254 mm, so a width of 850 gives 215.9 mm.
        ''' </summary>
        Public Function GetPaperWidthMillimeter() As Double
            Return PageSettings.PaperSize.Width * 0.254
        End Function
        Public Function GetPaperHeightMillimeter() As Double
            Return PageSettings.PaperSize.Height * 0.254
        End Function

        Public Sub SetPaper(ByVal paperSiz As PaperSize)
            PageSettings.PaperSize = paperSiz
        End Sub
        Public Sub SetPaper(ByVal Width As Integer, ByVal Height As Integer)
            ' Every custom size made here carries the same literal name "123", so such papers
            ' can't be told apart by PaperName.
            PageSettings.PaperSize = PaperCreate("123", Width, Height)
        End Sub
        Public Sub SetPaper(ByVal paper As PaperKind)
            ' Falls back to oLIB.Systems.BillPaperSize when the default printer has no paper of
            ' this kind.
            PageSettings.PaperSize = HisabSys.Reports.Libs.GetPaper(paper)
        End Sub
        ''' <summary>
        ''' Resets the paper to the bill size, with a new PaperSource, portrait orientation and zero
        ''' margins; all the option properties below are left unchanged.
        ''' </summary>
        Public Sub SetPgSettingsToDefault()
            With PageSettings
                .PaperSize = oLIB.Systems.BillPaperSize
                .PaperSource = New PaperSource
                .Landscape = False
                With .Margins 'In 100's of an inch
                    .Left = 0 : .Top = 0 : .Right = 0 : .Bottom = 0
                End With
            End With
        End Sub

        Public ReadOnly Property Margins() As Margins
            Get
                Return PageSettings.Margins
            End Get
        End Property

        ''' <summary>
        ''' Same value as the PrintableRectangle width: the paper width less the left and right
        ''' margins.
        ''' </summary>
        Public ReadOnly Property MarginWidth() As Integer
            Get
                Return PaperWidth - Margins.Left - Margins.Right
            End Get
        End Property

        Public ReadOnly Property MarginHeight() As Integer
            Get
                Return PaperHeight - Margins.Top - Margins.Bottom
            End Get
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''All in 1/100th Inch
        Public Sub SetMargins(ByVal PageMargins As ePageMargins)
            With PageSettings.Margins
                ' Values are in hundredths of an inch, so Normal is a quarter inch on each side
                ' and Wide is half an inch at left and right. An enum value not listed here leaves
                ' the margins as they were.
                Select Case PageMargins
                    Case ePageMargins.Normal : .Top = 25 : .Bottom = 25 : .Left = 25 : .Right = 25
                    Case ePageMargins.Narrow : .Top = 12 : .Bottom = 12 : .Left = 12 : .Right = 12
                    Case ePageMargins.Moderate : .Top = 25 : .Bottom = 25 : .Left = 19 : .Right = 19
                    Case ePageMargins.Wide : .Top = 25 : .Bottom = 25 : .Left = 50 : .Right = 50
                    Case ePageMargins.Zero : .Top = 00 : .Bottom = 00 : .Left = 00 : .Right = 00
                End Select
            End With
        End Sub
        Public Sub SetMarginsToZero()
            With PageSettings.Margins
                .Top = 00 : .Bottom = 00 : .Left = 00 : .Right = 00
            End With
        End Sub
        Public Sub SetMargins(ByVal PgMargins As Margins)
            ' Stores the caller's Margins object itself, so later SetMargins calls that edit its
            ' fields also change the caller's object.
            PageSettings.Margins = PgMargins
        End Sub
        ''' <summary>
        ''' The parameter order is Top, Left, Right, Bottom, unlike the Margins constructor, which
        ''' takes Left, Right, Top, Bottom.
        ''' </summary>
        Public Sub SetMargins(ByVal Top As Integer, ByVal Left As Integer, ByVal Right As Integer, ByVal Bottom As Integer)
            With PageSettings.Margins
                .Top = Top : .Bottom = Bottom : .Left = Left : .Right = Right
            End With
        End Sub
        ''' <summary>
        ''' The left and right margins stay unchanged.
        ''' </summary>
        Public Sub SetMargins(ByVal Top As Integer, ByVal Bottom As Integer)
            With PageSettings.Margins
                .Top = Top : .Bottom = Bottom
            End With
        End Sub
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Public ReadOnly Property PaperWidth() As Integer
            Get
                Return PageSettings.PaperSize.Width
            End Get
        End Property
        Public ReadOnly Property PaperHeight() As Integer
            Get
                Return PageSettings.PaperSize.Height
            End Get
        End Property
        Public ReadOnly Property PaperName() As String
            Get
                Return PageSettings.PaperSize.PaperName
            End Get
        End Property
        Public ReadOnly Property PaperKind() As PaperKind
            Get
                Return PageSettings.PaperSize.Kind
            End Get
        End Property
        Public ReadOnly Property IsHisabPaper() As Boolean
            Get
                ' Takes twelve characters from index 11 of the HisabBill entry's text, trims them,
                ' and checks whether PaperName contains them. The entry's text must be at least 23
                ' characters long, or Substring throws.
                Return PaperName.Contains(Papers.HisabBill.ToString.Substring(11, 12).Trim)
            End Get
        End Property

        Public ReadOnly Property PageSettings() As PageSettings
            Get
                Return PageSettings_v
            End Get
        End Property

        ''' <summary>
        ''' Created once per instance with the default printer's settings and never replaced,
        ''' because the PageSettings property is read-only.
        ''' </summary>
        Private PageSettings_v As PageSettings = New PageSettings
        Private iPoint_v As Point = Point.Empty
        Public Property iPoint() As Point
            Get
                Return iPoint_v
            End Get
            Set(value As Point)
                iPoint_v = value
            End Set
        End Property

        ''' <summary>
        ''' Default size of 300 by 200.
        ''' </summary>
        Private iSize_v As Size = New Size(300, 200)
        Public Property iSize() As Size
            Get
                Return iSize_v
            End Get
            Set(value As Size)
                iSize_v = value
            End Set
        End Property

        Private iPercent_v As Integer = 0
        Public Property iPercent() As Integer
            Get
                Return iPercent_v
            End Get
            Set(value As Integer)
                iPercent_v = value
            End Set
        End Property

        Private iRotate_v As Boolean = False
        Public Property iRotate() As Boolean
            Get
                Return iRotate_v
            End Get
            Set(value As Boolean)
                iRotate_v = value
            End Set
        End Property

        Private iScaled_v As Boolean = False
        Public Property iScaled() As Boolean
            Get
                Return iScaled_v
            End Get
            Set(value As Boolean)
                iScaled_v = value
            End Set
        End Property

        Private PreviewZoom_v As ePreviewZoom = ePreviewZoom.z100
        Public Property PreviewZoom() As ePreviewZoom
            Get
                Return PreviewZoom_v
            End Get
            Set(value As ePreviewZoom)
                PreviewZoom_v = value
            End Set
        End Property

        Private PreviewPages_v As ePreviewPages = ePreviewPages.OnePage
        Public Property PreviewPages() As ePreviewPages
            Get
                Return PreviewPages_v
            End Get
            Set(value As ePreviewPages)
                PreviewPages_v = value
            End Set
        End Property

        Private PreviewColoumns_v As Integer = 1
        Public Property PreviewColoumns() As Integer
            Get
                Return PreviewColoumns_v
            End Get
            Set(value As Integer)
                ' Any value below 1, including 0 and negatives, is stored as 1, so the preview
                ' grid always has at least one column.
                If value < 1 Then value = 1
                PreviewColoumns_v = value
            End Set
        End Property

        Private PreviewRows_v As Integer = 1
        Public Property PreviewRows() As Integer
            Get
                Return PreviewRows_v
            End Get
            Set(value As Integer)
                ' Clamped to at least 1, the same way as PreviewColoumns.
                If value < 1 Then value = 1
                PreviewRows_v = value
            End Set
        End Property

        Private HideDosPrnButton_v As Boolean = False
        Public Property HideDosPrnButton() As Boolean
            Get
                Return HideDosPrnButton_v
            End Get
            Set(value As Boolean)
                HideDosPrnButton_v = value
            End Set
        End Property

        Private AutoPageNo_v As tAutoPageNo = New tAutoPageNo
        Public Property AutoPgNo() As tAutoPageNo
            Get
                Return AutoPageNo_v
            End Get
            Set(value As tAutoPageNo)
                AutoPageNo_v = value
            End Set
        End Property

        Private ClosePreviewAfterPrint_v As Boolean = False
        Public Property ClosePreviewAfterPrint() As Boolean
            Get
                Return ClosePreviewAfterPrint_v
            End Get
            Set(value As Boolean)
                ClosePreviewAfterPrint_v = value
            End Set
        End Property

        Private PTOPrint_v As Boolean = False
        Public Property PTOPrint() As Boolean
            Get
                Return PTOPrint_v
            End Get
            Set(value As Boolean)
                PTOPrint_v = value
            End Set
        End Property
        Private PTOAttribs_v As tPTO = New tPTO
        Public Property PTOAttribs() As tPTO
            Get
                Return PTOAttribs_v
            End Get
            Set(value As tPTO)
                PTOAttribs_v = value
            End Set
        End Property
        ''' <summary>
        ''' Draws the PTOAttribs text only when PTOPrint is on and the handler has already set
        ''' e.HasMorePages. It must therefore run after that flag is decided, and nothing is drawn
        ''' on the last page. The text sits in a band along the bottom edge of the margin bounds, as
        ''' wide as the margins and as tall as the measured text, aligned by PTOAttribs.Align.
        ''' </summary>
        Friend Sub DrawPTO(ByVal e As Printing.PrintPageEventArgs, ByVal fnt As Font)
            If PTOPrint Then
                If e.HasMorePages Then
                    ' The ByVal parameter is replaced by a styled copy that is disposed below, so
                    ' the caller's own font is never disposed here.
                    fnt = New Font(fnt.FontFamily, fnt.Size, PTOAttribs.Style)
                    Dim Bound As SizeF = e.Graphics.MeasureString(PTOAttribs.Text, fnt)
                    Dim location As PointF = New PointF(e.MarginBounds.Left, e.MarginBounds.Bottom - Bound.Height)
                    Dim r As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Bottom - Bound.Height, e.MarginBounds.Width, Bound.Height)
                    e.Graphics.DrawString(PTOAttribs.Text, fnt, Brushes.Black, r, StringAlign.GetStringFormat(PTOAttribs.Align))
                    fnt.Dispose()
                End If
            End If
        End Sub

    End Class


End Namespace
