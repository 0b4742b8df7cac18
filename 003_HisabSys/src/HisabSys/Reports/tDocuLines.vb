' Models one printable report line. It is either a text cell with font, colour, alignment, width
' rules, an optional image and an optional rule or box, or a row whose Cols list holds child cells
' laid out across the page. Normalize gives each child its X and width starting from the left
' margin. The Draw methods render onto a PrintPageEventArgs graphics surface and return the Y the
' caller should continue from. Summing columns keep a separate Sum line built by ToSum or
' ToSumText; MkRunningTotal carries totals down a list of rows, and DrawSum prints them under a
' separator line. Fonts shrinks a font or widens a width so text fits.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Namespace HisabSys.Reports
Public Class tDocuLines : Implements IDisposable
    Private PgSettings_v As tPgSettings

    Public Sub New(ByVal pgSettings As tPgSettings)
        ' A missing settings object is replaced with a fresh default, so PgSettings is never
        ' Nothing afterwards.
        If pgSettings Is Nothing Then
            pgSettings = New tPgSettings
        End If
        PgSettings_v = pgSettings
    End Sub

#Region "IDisposable Support"

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Font, Sum and Image are the owned resources. Sum is itself a tDocuLines, so disposing it
        ' releases its own font and image in turn.
        If disposing Then
            If Font_v IsNot Nothing Then Font_v.Dispose()
            If Sum_v IsNot Nothing Then Sum_v.Dispose()
            If Image_v IsNot Nothing Then Image_v.Dispose()
        End If

        ' After this, reading Font creates a new default font again.
        Font_v = Nothing : Sum_v = Nothing : Image_v = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
    Public ReadOnly Property PgSettings As tPgSettings
        Get
            Return PgSettings_v
        End Get
    End Property
    ''' <summary>
    ''' PaperSize gives portrait dimensions, so in landscape the printable height comes from the
    ''' paper width. For example, paper 850 x 1100 with 100 margins gives 900 in portrait and 650 in
    ''' landscape.
    ''' </summary>
    Public ReadOnly Property PgHeight As Integer
        Get
            With PgSettings.PageSettings
                If Not (.Landscape) Then Return .PaperSize.Height - .Margins.Top - .Margins.Bottom
                Return .PaperSize.Width - .Margins.Left - .Margins.Right
            End With
        End Get
    End Property
    ''' <summary>
    ''' Same swap as PgHeight: paper 850 x 1100 with 100 margins gives 650 wide in portrait and 900
    ''' wide in landscape.
    ''' </summary>
    Public ReadOnly Property PgWidth As Integer
        Get
            With PgSettings.PageSettings
                If Not (.Landscape) Then Return .PaperSize.Width - .Margins.Left - .Margins.Right
                Return .PaperSize.Height - .Margins.Top - .Margins.Bottom
            End With
        End Get
    End Property

    ''' <summary>
    ''' Plain lines take the whole printable width. Column rows are laid out left to right from the
    ''' left margin, each child starting where the previous one's W ends, and the last child fills
    ''' whatever remains.
    ''' </summary>
    Private Sub SetXnWidth()
        Dim w As Integer = PgWidth
        If Not (IsForColumn) Then
            If X < PgSettings.PageSettings.Margins.Left Then X = PgSettings.PageSettings.Margins.Left
            WidthOfCol = w
        Else

            Dim wTaken As Integer = 0
            For j As Integer = 0 To Cols.Count - 1

                If j = 0 Then
#Disable Warning BC42016 ' Conversion from 'Integer' to 'Single' may result in lo
                    Cols.Item(j).X = PgSettings.PageSettings.Margins.Left
                    Cols.Item(j).WidthOfCol = Cols.Item(j).Width
#Enable Warning BC42016 ' Conversion from 'Integer' to 'Single' may result in lo
                Else
                    Cols.Item(j).X = Cols.Item(j - 1).X + Cols.Item(j - 1).W

                    wTaken = wTaken + Cols.Item(j - 1).W
                    ' Example: page width 650, child W values 200 and 150, left margin 100. X
                    ' becomes 100, 300 and 450, and the last child's WidthOfCol is 650 - 350 =
                    ' 300.
                    If j = Cols.Count - 1 Then
                        Cols.Item(j).WidthOfCol = w - wTaken
                        ' Cleared so that W stops using the percentage and, while AutoWidth is on,
                        ' returns the filled remainder.
                        If Cols.Item(j).IsPercentW Then Cols.Item(j).IsPercentW = False
                    Else
                        Cols.Item(j).WidthOfCol = Cols.Item(j).Width
                    End If
                End If
            Next
        End If
    End Sub

    Private Text_v As String = ""
    Public Property Text As String
        Get
            Return Text_v
        End Get
        Set(value As String)
            Text_v = value
        End Set
    End Property
    ''' <summary>
    ''' An empty txt returns "". Normal, and any value not listed, returns the text unchanged.
    ''' </summary>
    Public Function GetCasing(ByVal txt As String, Optional ByVal casing As eStrngCase = eStrngCase.Normal) As String
        If txt.Length > 0 Then
            Select Case casing
                Case = eStrngCase.Lower : txt = txt.ToLower
                Case = eStrngCase.Upper : txt = txt.ToUpper
                Case = eStrngCase.Proper : txt = oLIB.Strings.ToProper(txt)
                Case = eStrngCase.ProperWords : txt = oLIB.Strings.ToProperWords(txt)
                Case = eStrngCase.ProperSentence : txt = oLIB.Strings.ToProperSentence(txt)
                Case = eStrngCase.Toggle : txt = oLIB.Strings.ToggleCase(txt)
            End Select
            Return txt
        Else
            Return ""
        End If
    End Function

    Private Align_v As eHoriAlign = eHoriAlign.Left
    Public Property Align As eHoriAlign
        Get
            Return Align_v
        End Get
        Set(value As eHoriAlign)
            Align_v = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new StringFormat on each read, so the caller owns it. DrawColumn releases it with
    ''' Using.
    ''' </summary>
    Public ReadOnly Property Sf As StringFormat
        Get

            Dim strFmt As New StringFormat()
            Select Case Align
                Case eHoriAlign.Center : strFmt.Alignment = StringAlignment.Center
                Case eHoriAlign.Right : strFmt.Alignment = StringAlignment.Far
                Case Else : strFmt.Alignment = StringAlignment.Near
            End Select
            ' Wrapping off means one line, cut with the Ellipsis trimming mode instead of flowing
            ' onto further lines.
            If Not (WrapText) Then strFmt.Trimming = Ellipsis
            If Not (WrapText) Then strFmt.FormatFlags = StringFormatFlags.NoWrap

            Return strFmt
        End Get
    End Property

    Private X_v As Integer = 0
    Public Property X As Integer
        Get
            Return X_v
        End Get
        Set(value As Integer)
            X_v = value
        End Set
    End Property
    Private Font_v As Font
    ''' <summary>
    ''' The default font is created lazily and kept in Font_v, so Dispose releases it like an
    ''' assigned font.
    ''' </summary>
    Public Property Font As Font
        Get
            If Font_v Is Nothing Then Font_v = FontDefault
            Return Font_v

        End Get
        Set(value As Font)
            Font_v = value
        End Set
    End Property
    ''' <summary>
    ''' Returns a new Font on every read; callers that keep it become responsible for it.
    ''' </summary>
    Public ReadOnly Property FontDefault As Font
        Get
            Return New Font("Arial", 9, FontStyle.Regular)
        End Get
    End Property
    Public ReadOnly Property FontConsole As Font
        Get
            Return New Font("Lucida Console", 10, FontStyle.Regular)
        End Get
    End Property
    Private Bold_v As Boolean
    Public Property Bold As Boolean
        Get
            Return Bold_v
        End Get
        Set(value As Boolean)
            Bold_v = value
            OnFontChanged()
        End Set
    End Property
    Private Italic_v As Boolean
    Public Property Italic As Boolean
        Get
            Return Italic_v
        End Get
        Set(value As Boolean)
            Italic_v = value
            OnFontChanged()
        End Set
    End Property
    ''' <summary>
    ''' Reading Font here creates the default if none exists, so the test passes. The font is then
    ''' rebuilt with the same family and size and the Bold and Italic flags combined into one style.
    ''' </summary>
    Private Sub OnFontChanged()
        If Not (Font Is Nothing) Then
            Dim fs As FontStyle
            If Bold And Italic Then
                fs = FontStyle.Bold Or FontStyle.Italic
            ElseIf Bold And Not Italic Then
                fs = FontStyle.Bold
            ElseIf Not Bold And Italic Then
                fs = FontStyle.Italic
            Else
                fs = FontStyle.Regular
            End If
            Font_v = New Font(Font_v.FontFamily, Font_v.Size, fs)
        End If
    End Sub
    Private WrapText_v As Boolean = True
    Public Property WrapText As Boolean
        Get
            Return WrapText_v
        End Get
        Set(value As Boolean)
            WrapText_v = value
        End Set
    End Property
    Private Ellipsis_v As StringTrimming = StringTrimming.Character
    Public Property Ellipsis As StringTrimming
        Get
            Return Ellipsis_v
        End Get
        Set(value As StringTrimming)
            Ellipsis_v = value
        End Set
    End Property
    Private Color_v As Color = Color.Black
    Public Property Color As Color
        Get
            Return Color_v
        End Get
        Set(value As Color)
            Color_v = value
        End Set
    End Property
    Private Width_v As Integer = -1
    Public Property Width As Integer
        Get
            Return Width_v
        End Get
        Set(value As Integer)
            Width_v = value
        End Set
    End Property
    Private WidthOfCol_v As Integer = -1
    Friend Property WidthOfCol As Integer
        Get
            Return WidthOfCol_v
        End Get
        Set(value As Integer)
            WidthOfCol_v = value
        End Set
    End Property
    Private W_v As Integer = -1
    ''' <summary>
    ''' Percent widths are taken from PaperSize.Width minus the left and right margins, whatever the
    ''' orientation. For example, 850 - 200 = 650 with Width 25 gives CInt(162.5) = 162. Otherwise
    ''' AutoWidth chooses between the width Normalize computed and the fixed Width.
    ''' </summary>
    Public ReadOnly Property W As Integer
        Get
            Dim PgWidth As Integer
            With PgSettings.PageSettings
                PgWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            End With
            If IsPercentW Then
                Return CInt(PgWidth * (Width / 100))
            Else
                If AutoWidth Then
                    Return WidthOfCol
                Else
                    Return Width
                End If
            End If
        End Get
    End Property
    Private IsPercentW_v As Boolean = False
    Public Property IsPercentW As Boolean
        Get
            Return IsPercentW_v
        End Get
        Set(value As Boolean)
            IsPercentW_v = value
        End Set
    End Property '= % of Page-Width

    Private AutoWidth_v As Boolean = True
    Friend Property AutoWidth As Boolean
        Get
            Return AutoWidth_v
        End Get
        Set(value As Boolean)
            AutoWidth_v = value
        End Set
    End Property 'To be used only for Last(row)
    Public Sub AutoWidthReset(ByVal bAutoWidth As Boolean)
        AutoWidth = bAutoWidth
    End Sub
    ''' <summary>
    ''' True as soon as any child is in Cols, which switches layout, drawing and totals to the
    ''' column paths.
    ''' </summary>
    Public ReadOnly Property IsForColumn As Boolean
        Get
            Return Cols.Count > 0
        End Get
    End Property 'COLUMNS added only for Last Cell

    Public Cols As New List(Of tDocuLines)
    Friend Sub Normalize()
        SetXnWidth()
    End Sub
    ''' <summary>
    ''' Copies settings field by field, sharing the same Font and Image objects. It leaves out
    ''' LineType, DashType, Cols and Sum.
    ''' </summary>
    Public Sub Clone(ByVal oSource As tDocuLines) 'Clone myself to Column1 tDocu
        With oSource
            Text = .Text
            Align = .Align
            X = .X
            Font = .Font
            Color = .Color
            Width = .Width
            IsPercentW = .IsPercentW 'IsPercentW = % of Page-Width
            W_v = .W 'W - Width 'old code
            WrapText_v = .WrapText
            Ellipsis_v = .Ellipsis
            AutoWidth = .AutoWidth ' To be used only for Last(row) 'old code
            WidthOfCol = .WidthOfCol
            Value = .Value
            IsSumText_v = .IsSumText_v
            Image = .Image
            ImageFile = .ImageFile
            ImageSize = .ImageSize
            ImageLocation = .ImageLocation
        End With
    End Sub
    ''' <summary>
    ''' Like Clone, but also copies the line decoration and builds a new child for each source
    ''' column. Each child's sum line is rebuilt through ToSum or ToSumText. New children are
    ''' appended to any already in Cols.
    ''' </summary>
    Public Sub CloneDeep(ByVal oSource As tDocuLines)
        With oSource
            Text = .Text
            Align = .Align
            X = .X
            Font = .Font
            Color = .Color
            Width = .Width
            IsPercentW = .IsPercentW 'IsPercentW = % of Page-Width
            W_v = .W 'W - Width 'old code
            WrapText_v = .WrapText
            Ellipsis_v = .Ellipsis
            AutoWidth = .AutoWidth ' To be used only for Last(row) 'old code
            WidthOfCol = .WidthOfCol
            Value = .Value
            IsSumText_v = .IsSumText_v
            LineType = .LineType
            DashType = .DashType
            Image = .Image
            ImageFile = .ImageFile
            ImageSize = .ImageSize
            ImageLocation = .ImageLocation

            If .Cols.Count > 0 Then
                Dim j As tDocuLines
                For Each Co As tDocuLines In .Cols
                    j = GetNew()
                    With Co
                        j.CloneDeep(Co)
                        If .IsSum Then
                            If .IsSumText Then
                                j.ToSumText(.Sum.Text, .Sum.Width, .Sum.Bold, .Sum.Italic, .Sum.Align)
                            Else
                                j.ToSum(.Sum.Value, .Sum.Width, .Sum.DecPlace, .Sum.Bold, .Sum.Italic, .Sum.Align)
                            End If
                        End If
                    End With
                    Cols.Add(j)
                Next
            End If
        End With
    End Sub

    Private Sum_v As tDocuLines = Nothing
    Friend ReadOnly Property Sum As tDocuLines
        Get
            Return Sum_v
        End Get
    End Property
    ''' <summary>
    ''' The sum line starts as a Clone of this cell, so it inherits its X, width and font. Then its
    ''' value, extra width, decimals, style and alignment are overwritten. nAdjWidth is added to the
    ''' column width when DrawSum prints it.
    ''' </summary>
    Public Sub ToSum(ByVal nValue As Decimal, Optional ByVal nAdjWidth As Integer = 0, Optional ByVal nSumDecPlace As Integer = 2, Optional ByVal bBold As Boolean = True, Optional ByVal bItalic As Boolean = False, Optional ByVal align As eHoriAlign = eHoriAlign.Right)
        If Not (IsNumeric(nValue)) Then
        End If
        Sum_v = New tDocuLines(PgSettings)
        If Sum IsNot Nothing Then
            Sum_v.Clone(Me)
            With Sum
                .Value = nValue
                .Width = nAdjWidth
                .DecPlace = nSumDecPlace
                .IsSumText_v = False
                .Bold = bBold
                .Italic = bItalic
                .Align = align
            End With
        End If
    End Sub
    ''' <summary>
    ''' The text flag is set on this cell rather than on the sum line. MkRunningTotal reads it there
    ''' to skip numeric totals for this column.
    ''' </summary>
    Public Sub ToSumText(ByVal cText As String, Optional ByVal nAdjWidth As Integer = 0, Optional ByVal bBold As Boolean = True, Optional ByVal bItalic As Boolean = False, Optional ByVal align As eHoriAlign = eHoriAlign.Left)
        Sum_v = New tDocuLines(PgSettings)
        If Sum IsNot Nothing Then
            Sum_v.Clone(Me)
            IsSumText_v = True
            With Sum
                .Text = cText
                .Width = nAdjWidth
                .Bold = bBold
                .Italic = bItalic
                .Align = align
            End With
        End If
    End Sub
    Private IsMasterSum_v As Boolean = False
    ''' <summary>
    ''' A line without child columns is never a master sum. Both the getter and the setter force
    ''' false in that case.
    ''' </summary>
    Friend Property IsMasterSum As Boolean
        Get
            If Cols.Count <= 0 Then IsMasterSum_v = False
            Return IsMasterSum_v
        End Get
        Set(value As Boolean)
            If Cols.Count <= 0 Then value = False
            IsMasterSum_v = value
        End Set
    End Property 'Master Sum-Column

    Private IsSumText_v As Boolean = False
    Friend ReadOnly Property IsSumText As Boolean
        Get
            Return IsSumText_v
        End Get
    End Property

    Friend ReadOnly Property IsSum As Boolean
        Get
            Return Sum IsNot Nothing
        End Get
    End Property

    Private SumTotal_v As Decimal = 0
    Friend ReadOnly Property SumTotal As Decimal
        Get
            Return SumTotal_v
        End Get
    End Property
    ''' <summary>
    ''' Example: Value 5.5 after a previous total of 10 stores 15.5 and sets the text through
    ''' FormatDec with DecPlace decimals.
    ''' </summary>
    Private Sub StoreSumTotal(ByVal nPrevRowTot As Decimal)
        SumTotal_v = nPrevRowTot + Value
        Text = FormatDec(SumTotal, DecPlace)
    End Sub

    ''' <summary>
    ''' Works only on the given list, not on this instance. Rows must be processed in ascending
    ''' order so the row above already holds its total. A total carries down only when the row above
    ''' has the same column count and sums the same column; otherwise it restarts from 0.
    ''' </summary>
    Friend Sub MkRunningTotal(ByVal pdList As List(Of tDocuLines))
        For i As Integer = 0 To pdList.Count - 1
            If pdList.Item(i).Cols.Count > 0 Then
                For j As Integer = 0 To pdList.Item(i).Cols.Count - 1
                    If pdList.Item(i).Cols.Item(j).IsSum Then
                        If Not (pdList.Item(i).Cols.Item(j).IsSumText) Then
                            Dim nPrevRowTot As Decimal = 0

                            If i > 0 Then
                                If pdList.Item(i).Cols.Count = pdList.Item(i - 1).Cols.Count Then
                                    If pdList.Item(i - 1).Cols.Item(j).IsSum Then
                                        nPrevRowTot = pdList.Item(i - 1).Cols.Item(j).Sum.SumTotal
                                    End If
                                End If
                            End If

                            pdList.Item(i).Cols.Item(j).Sum.StoreSumTotal(nPrevRowTot)

                        End If
                        ' Set for text sums as well, so any row with at least one summing column
                        ' is marked.
                        pdList.Item(i).IsMasterSum = True
                    End If
                Next
            End If
        Next
    End Sub
    Private Value_v As Decimal = 0
    Friend Property Value As Decimal
        Get
            Return Value_v
        End Get
        Set(value As Decimal)
            Value_v = value
        End Set
    End Property
    Private DecPlace_v As Integer = 2
    Friend Property DecPlace As Integer
        Get
            Return DecPlace_v
        End Get
        Set(value As Integer)
            DecPlace_v = value
        End Set
    End Property
    ''' <summary>
    ''' The separator is added only when both parts are non-empty. For example, "Pune" and "MH" give
    ''' "Pune, MH", while "" and "MH" give "MH".
    ''' </summary>
    Public Function InsertComma(ByVal txt1 As String, ByVal txt2 As String, Optional ByVal cInsertChars As String = ", ", Optional ByVal bTrimmed As Boolean = True) As String
        If bTrimmed Then
            Return txt1.Trim() + IIf((txt1.Trim().Length > 0 AndAlso txt2.Trim().Length > 0), cInsertChars, String.Empty) + txt2.Trim() 'Trimmed
        Else
            Return txt1 + IIf((txt1.Length > 0 AndAlso txt2.Length > 0), cInsertChars, String.Empty) + txt2 'UnTrimmed
        End If
    End Function

    Public Function GetNew() As tDocuLines
        Return New tDocuLines(PgSettings)
    End Function
    Public ReadOnly Property RsSymbol As String
        Get
            Return oLIB.CULTURE.IndianCurrencySymbol
        End Get
    End Property

    ''' <summary>
    ''' Builds a rule of nos dashes in the console font, fixed at nos * 10 wide. For example, 5
    ''' gives "-----" 50 wide at the left margin.
    ''' </summary>
    Public Function Line(ByVal nos As Integer) As tDocuLines
        Dim ri = GetNew()
        With ri
            .AutoWidth = False
            .Width = nos * 10
            .X = .PgSettings.Margins.Left
            .Font = FontConsole
            .Normalize()
            .Text = oLIB.Strings.Replicate("-", nos)
        End With
        Return ri
    End Function
    Public Function LineText(ByVal cText As String, ByVal nWidth As Integer, ByVal colo As Color, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional lineTyp As eLineTxtType = eLineTxtType.AboveText, Optional dashStyl As System.Drawing.Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid) As tDocuLines
        ' An empty colour falls back to black so the text and line stay visible.
        If colo = Color.Empty Then colo = Color.Black

        Dim ri = GetNew()
        With ri
            .AutoWidth = False
            .Text = cText
            .Width = nWidth
            .Color = colo
            .Align = align
            .LineType = lineTyp
            .DashType = dashStyl
            .Normalize()
        End With

        Return ri
    End Function


    Public Function LineText(ByVal cText As String, ByVal nWidth As Integer, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional lineTyp As eLineTxtType = eLineTxtType.AboveText, Optional dashStyl As System.Drawing.Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid) As tDocuLines
        Return LineText(cText, nWidth, Color.Black, align, lineTyp, dashStyl)
    End Function
    Public Function FormatDec(ByVal nNum As Decimal, Optional nDec As Integer = 2) As String
        Return oLIB.Strings.NumbToString(nNum, nDec)
    End Function
    Public Function NumSpell(ByVal nNum As Decimal) As String
        Return oLIB.N2W(nNum)
    End Function

    Private LinesPoses_v As Integer = 0
    Private ReadOnly Property LinesPoses As Integer
        Get
            Return LinesPoses_v
        End Get
    End Property
    Private CharsPoses_v As Integer = 0
    Private ReadOnly Property CharsPoses As Integer
        Get
            Return CharsPoses_v
        End Get
    End Property
    ''' <summary>
    ''' MeasureString fills CharsPoses_v and LinesPoses_v with how many characters and lines fit in
    ''' the box. Drawing code reads LinesPoses to decide how far to move down after wrapped text.
    ''' </summary>
    Private Sub CalculateStringPoses(ByVal e As PrintPageEventArgs, ByVal txt As String, ByVal fnt As Font, ByVal sizF As SizeF, ByVal sf As StringFormat)
        If fnt Is Nothing Then fnt = PgSettings.printFont
        e.Graphics.MeasureString(txt, fnt, sizF, sf, CharsPoses_v, LinesPoses_v)
    End Sub
    Private Sub CalculateStringPoses(ByVal e As PrintPageEventArgs, ByVal txt As String, ByVal fnt As Font, ByVal w As Integer, ByVal sf As StringFormat)
        ' The box is w wide and 50 high, so only lines that fit within 50 units are counted.
        CalculateStringPoses(e, txt, fnt, New SizeF(w, 50), sf)
    End Sub

    ''' <summary>
    ''' Height of one printed line. The Draw methods subtract it because the caller is expected to
    ''' add one line itself.
    ''' </summary>
    Private Const gLINE_HT As Integer = 20
    Public ReadOnly Property LINE_HT As Integer
        Get
            Return gLINE_HT
        End Get
    End Property

    ''' <summary>
    ''' Draws this cell at Y in an 80-high box and reports extra height only for wrapped text. For
    ''' example, 3 lines with font height 15 give Y + 45 - 20 = Y + 25. With 2 lines at height 9 the
    ''' result would be Y - 2, so Max keeps it at Y.
    ''' </summary>
    Private Function DrawColumn(ByVal e As PrintPageEventArgs, ByVal Y As Integer) As Integer
        Dim YRet As Integer = Y

        Using br As New SolidBrush(Color), fmt As StringFormat = Sf
            CalculateStringPoses(e, Text, Font, W, fmt)

            Dim rect As New RectangleF(X, Y, W, 80)
            e.Graphics.DrawString(Text, Font, br, rect, fmt)
        End Using
        DrawLineText(e, Y)
        If LinesPoses > 1 Then
            YRet += LinesPoses * Font.Height - gLINE_HT
        End If
        Return Math.Max(Y, YRet)
    End Function
    ''' <summary>
    ''' Every child starts at the same Y. The returned Y is the largest extra advance among them, so
    ''' the tallest wrapped cell sets the row height.
    ''' </summary>
    Private Function DrawColumn(ByVal e As PrintPageEventArgs, ByVal Y As Integer, ByVal tCols As List(Of tDocuLines)) As Integer
        Dim YRet, YMax As Integer

        For Each Co As tDocuLines In tCols
            YRet = Y
            With Co
                .CalculateStringPoses(e, .Text, .Font, .W, .Sf)

                Dim rect As New RectangleF(.X, Y, .W, 80)
                e.Graphics.DrawString(.Text, .Font, New SolidBrush(.Color), rect, .Sf)
                .DrawLineText(e, Y)
                If .LinesPoses > 1 Then
                    YRet += .LinesPoses * .Font.Height - gLINE_HT
                End If
            End With
            YMax = Math.Max(YMax, YRet)
        Next
        Y = Math.Max(Y, YMax)
        Return Y
    End Function
    ''' <summary>
    ''' The image is drawn at X plus the horizontal offset of ImageLocation, at the same Y, scaled
    ''' to ImageSize. The returned Y is unchanged because plain lines do not measure wrapping.
    ''' </summary>
    Private Function DrawString(ByVal e As PrintPageEventArgs, ByVal Y As Integer) As Integer
        Dim rect As New RectangleF(X, Y, W, 80)
        If Image IsNot Nothing Then
            e.Graphics.DrawImage(Image, X + ImageLocation.X, Y, ImageSize.Width, ImageSize.Height)
        End If
        e.Graphics.DrawString(Text, Font, New SolidBrush(Color), rect, Sf)
        DrawLineText(e, Y)
        Return Y
    End Function

    Public ReadOnly Property Scale1 As Single
        Get
            Return 8.625
        End Get
    End Property

    ''' <summary>
    ''' Plain rows draw as one string. Column rows draw side by side at one Y by default. With
    ''' bBottomAlign, each child starts at the Y the previous one returned, so a wrapped child
    ''' pushes the following ones down.
    ''' </summary>
    Friend Function DrawRow(ByVal e As PrintPageEventArgs, ByVal Y As Integer, ByVal i As tDocuLines, Optional ByVal bBottomAlign As Boolean = False) As Integer
        If i.Cols.Count <= 0 Then
            Y = i.DrawString(e, Y)
        Else
            If Not (bBottomAlign) Then
                Y = i.DrawColumn(e, Y, i.Cols)
            Else
                For Each j As tDocuLines In i.Cols
                    Y = j.DrawColumn(e, Y)
                Next
            End If
        End If
        Return Y

    End Function
    Friend Function DrawMe(ByVal e As PrintPageEventArgs, ByVal Y As Integer, Optional ByVal bBottomAlign As Boolean = False) As Integer
        Return DrawRow(e, Y, Me, bBottomAlign)
    End Function

    ''' <summary>
    ''' The first summing column triggers one full-width separator 10 below nRunTotLoc. Sum texts
    ''' print one line lower, at nRunTotLoc + LINE_HT.
    ''' </summary>
    Friend Function DrawSum(ByVal e As PrintPageEventArgs, ByVal tCols As List(Of tDocuLines), ByVal nRunTotLoc As Integer) As Integer
        Dim YRet As Integer = nRunTotLoc

        Dim bLineDrawn As Boolean = False
        Dim YMax, x3, w3, w4 As Integer
        Dim icnt As Integer = 0
        For Each Co As tDocuLines In tCols
            x3 = Co.X
            w4 = Co.W
            If Co.IsSum Then
                YRet = nRunTotLoc
                With Co.Sum

                    If Not (bLineDrawn) Then
                        Using pen As New Pen(Co.Color)
                            Dim y As Integer = nRunTotLoc + 10
                            e.Graphics.DrawLine(pen, e.PageSettings.Margins.Left, y, e.PageBounds.Width - e.PageSettings.Margins.Right, y)
                        End Using
                        bLineDrawn = True
                    End If
                    ' Sum.Width widens the printed cell. For every column after the first, the
                    ' cell also shifts left by that amount, so its right edge stays fixed. For
                    ' example, X 450, W 200, extra 50 give a cell from 400 to 650.
                    w3 = w4 + .Width
                    If icnt > 0 Then x3 -= .Width
                    .CalculateStringPoses(e, .Text, .Font, w3, .Sf)

                    Dim rect As New RectangleF(x3, nRunTotLoc + LINE_HT, w3, 80)
                    e.Graphics.DrawString(.Text, .Font, New SolidBrush(.Color), rect, .Sf)
                    If .LinesPoses > 1 Then
                        YRet += .LinesPoses * .Font.Height - gLINE_HT
                    End If

                End With
                YMax = Math.Max(YMax, YRet)
            End If
            ' Counts every column, summing or not, so only the very first column grows to the
            ' right.
            icnt += 1
        Next
        nRunTotLoc = Math.Max(nRunTotLoc, YMax)

        Return nRunTotLoc
    End Function

    ''' <summary>
    ''' Draws only in preview mode with the flag on, placing the text one line above the bottom
    ''' margin.
    ''' </summary>
    Friend Sub DrawPB(ByVal e As PrintPageEventArgs, ByVal colo As Color, ByVal bIsPreview As Boolean, ByVal bSbowBP As Boolean)
        If bIsPreview Then
            If bSbowBP Then
                Dim pgBreakTextWidth As Integer = CInt(e.Graphics.MeasureString(Options.PageBreakText, PgSettings.printFont).Width)
                Dim bOnRightSide As Boolean = False
                ' The right side is used when the text fits within the paper width not covered by
                ' the printable width. Otherwise x is the right margin minus the text width.
                bOnRightSide = pgBreakTextWidth <= e.PageSettings.PaperSize.Width - PgWidth
                Dim newY As Single = PgHeight + e.PageSettings.Margins.Top - LINE_HT
                If bOnRightSide Then
                    e.Graphics.DrawString(Options.PageBreakText, PgSettings.printFont, New SolidBrush(colo), e.PageSettings.PaperSize.Width - pgBreakTextWidth, newY)
                Else
                    e.Graphics.DrawString(Options.PageBreakText, PgSettings.printFont, New SolidBrush(colo), (e.PageSettings.Margins.Right - pgBreakTextWidth), newY)
                End If
            End If
        End If
    End Sub

    Private LineType_v As eLineTxtType = eLineTxtType.None
    Friend Property LineType As eLineTxtType
        Get
            Return LineType_v
        End Get
        Set(value As eLineTxtType)
            LineType_v = value
        End Set
    End Property
    Private DashType_v As System.Drawing.Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
    Friend Property DashType As System.Drawing.Drawing2D.DashStyle
        Get
            Return DashType_v
        End Get
        Set(value As System.Drawing.Drawing2D.DashStyle)
            DashType_v = value
        End Set
    End Property


    ''' <summary>
    ''' LineType None draws nothing. The other types span X to X + W using the cell colour and dash
    ''' style, with Font.Height as the height. Y is returned unchanged.
    ''' </summary>
    Friend Function DrawLineText(ByVal e As PrintPageEventArgs, ByVal Y As Integer) As Integer
        If LineType = eLineTxtType.None Then Return Y

        Using pen As New Pen(Color)
            pen.DashStyle = DashType
            Select Case LineType
                Case eLineTxtType.AboveText
                    e.Graphics.DrawLine(pen, X, Y, X + W, Y)
                Case eLineTxtType.BelowText
                    e.Graphics.DrawLine(pen, X, Y + Font.Height, X + W, Y + Font.Height)
                Case eLineTxtType.AboveBelow
                    e.Graphics.DrawLine(pen, X, Y, X + W, Y)
                    e.Graphics.DrawLine(pen, X, Y + Font.Height, X + W, Y + Font.Height)
                Case eLineTxtType.Box
                    e.Graphics.DrawRectangle(pen, New Rectangle(X, Y, W, Font.Height))

            End Select
        End Using
        Return Y
    End Function

    ''' <summary>
    ''' When ImageFile is set, the image is loaded from its path on first read and again when the
    ''' path changes, replacing any image that was assigned.
    ''' </summary>
    Private Image_v As Image = Nothing
    ''' <summary>
    ''' Non-empty only while Image_v came from ImageFile; this separates loaded bitmaps from ones
    ''' assigned through the setter.
    ''' </summary>
    Private ImageLoadedPath_v As String = ""
    ''' <summary>
    ''' The path is resolved again on every read, and an empty resolved path keeps the current
    ''' image. Only a bitmap that was loaded from a path is disposed when it is replaced.
    ''' </summary>
    Friend Property Image As Image
        Get
            If Me.ImageFile.Length > 0 Then
                Dim ipth As String = ZENVAREX.Images.GetPicPATH(Me.ImageFile)
                If ipth.Length > 0 AndAlso (Image_v Is Nothing OrElse ipth <> ImageLoadedPath_v) Then
                    If Image_v IsNot Nothing AndAlso ImageLoadedPath_v.Length > 0 Then Image_v.Dispose()
                    Image_v = ZENVAREX.Images.GetBITMAP(ipth, True)
                    ImageLoadedPath_v = ipth
                End If
            End If
            Return Image_v
        End Get
        Set(value As Image)
            ' Clearing the loaded path means a later read with ImageFile set loads afresh without
            ' disposing the assigned image.
            Image_v = value
            ImageLoadedPath_v = ""
        End Set
    End Property
    Private ImageFile_v As String = ""
    Friend Property ImageFile As String
        Get
            Return ImageFile_v
        End Get
        Set(value As String)
            ImageFile_v = value
        End Set
    End Property
    Private ImageSize_v As New Drawing.Size(gLINE_HT, gLINE_HT)
    ''' <summary>
    ''' A zero or negative side is replaced by LINE_HT and stored back. For example, (0, 35) becomes
    ''' (20, 35).
    ''' </summary>
    Friend Property ImageSize As Drawing.Size
        Get
            Dim Attend As Boolean = False
            Dim iWidth As Integer = ImageSize_v.Width
            Dim iHt As Integer = ImageSize_v.Height
            If iWidth <= 0 Then iWidth = gLINE_HT : Attend = True
            If iHt <= 0 Then iHt = gLINE_HT : Attend = True
            If Attend Then
                ImageSize_v = New Drawing.Size(iWidth, iHt)
            End If
            Return ImageSize_v
        End Get
        Set(value As Drawing.Size)
            ImageSize_v = value
        End Set
    End Property
    Private ImageLocation_v As Drawing.Point = System.Drawing.Point.Empty
    Friend Property ImageLocation() As Drawing.Point
        Get
            Return ImageLocation_v
        End Get
        Set(ByVal value As Drawing.Point)
            ImageLocation_v = value
        End Set
    End Property
End Class
Friend Class Fonts
    ''' <summary>
    ''' Scales by the tighter of the height and width ratios, and never enlarges. For example, room
    ''' 100 x 20 and measured 200 x 16 give ratios 1.25 and 0.5, so a 10-point font becomes 5-point.
    ''' Only the family and size carry over to the new font.
    ''' </summary>
    Public Shared Function FitFont(ByVal g As Graphics, ByVal yourString As String, ByVal Room As Size, ByVal PreferedFont As Font) As Font
        ' Empty text needs no fitting, so the preferred font is returned as given.
        If IsEmpty(yourString) Then Return PreferedFont

        Dim realSize As SizeF = g.MeasureString(yourString, PreferedFont)
        Dim hRatio As Single = Room.Height / realSize.Height
        Dim wRatio As Single = Room.Width / realSize.Width
        Dim ratio As Single
        ratio = If(hRatio < wRatio, hRatio, wRatio)
        If ratio >= 1 Then Return PreferedFont

        Dim newFontSize As Single = PreferedFont.Size * ratio
        Return New Font(PreferedFont.FontFamily, newFontSize)
    End Function

    ''' <summary>
    ''' The measured width is rounded with Convert.ToInt32 before comparing. For example, 99.6
    ''' rounds to 100 and fits a width of 100.
    ''' </summary>
    Public Shared Function IsFitText(ByVal g As Graphics, ByVal yourString As String, ByVal PreferedFont As Font, ByVal ContainerWidth As Integer) As Boolean
        Dim bIsFitText As Boolean = False
        Dim realSize As SizeF = g.MeasureString(yourString, PreferedFont)
        If Not (ContainerWidth < Convert.ToInt32(realSize.Width)) Then
            bIsFitText = ContainerWidth >= Convert.ToInt32(realSize.Width)
        End If
        Return bIsFitText
    End Function

    ''' <summary>
    ''' Grows the width in steps of the average character width until the text fits. For example,
    ''' container 100, step 7 and text measuring 115 give 107, 114 and then 121, which is returned.
    ''' </summary>
    Public Shared Function FitTextWidth(ByVal g As Graphics, ByVal yourString As String, ByVal PreferedFont As Font, ByVal ContainerWidth As Integer, Optional nFntAvgWdt As Integer = 0) As Integer
        Dim wRet As Integer = ContainerWidth
        If IsFitText(g, yourString, PreferedFont, ContainerWidth) Then Return ContainerWidth
        ' A step of 0 means none was supplied, so it is taken from the font's metrics on this
        ' graphics surface.
        If nFntAvgWdt = 0 Then nFntAvgWdt = FontMetrics(g, PreferedFont).AverageCharacterWidth
        wRet += nFntAvgWdt
        Do While Not (IsFitText(g, yourString, PreferedFont, wRet))
            wRet += nFntAvgWdt
        Loop
        Return wRet

    End Function
End Class
End Namespace
