' Builds the strings a report writes line by line: text cased, aligned within the page width,
' padded into columns and wrapped in printer control characters, plus date, number and separator
' helpers. The formatting methods read LineType, PgWidth and PgHeight, so in Table mode alignment
' and escape codes are skipped and plain text passes through. The constructor fills in page
' settings, stores the ejector and summary-band counts, and opens the output channel chosen by typ
' through the start methods in the other part of tLINES. The LinesPrinted and PagesPrinted
' counters are advanced by those output methods, not here.
Imports System.Drawing.Printing
Imports HisabSys.oLIB.Win.Ctrl

Namespace HisabSys.Reports

Partial Public Class tLINES

#Region "Define Private Variables"
    ''' <summary>
    ''' Number of times RollbackLine is repeated on the first line of a new file; zero writes no
    ''' such line.
    ''' </summary>
    Dim LineEjector_v As Integer = 0
    Dim LineType_v As eLinesTyp
    Dim PgSettings_v As tPgSettings
#End Region

    Dim ShowMarginBoundsInPreview_v As Boolean = False


    ''' <summary>
    ''' Handed with the total line count to the text-file preview and preview routines when a file
    ''' is finished.
    ''' </summary>
    Dim SummaryBand_v As Integer = 0

    ''' <summary>
    ''' Characters per line; every centring, right alignment, padding and Replicate width is
    ''' measured against it.
    ''' </summary>
    Dim PgWidth_v As Integer = 80
    ''' <summary>
    ''' Lines per page used for page counting; TableStart replaces it with the paper height less the
    ''' margins.
    ''' </summary>
    Dim PgHeight_v As Integer = 36
    ''' <summary>
    ''' When set, LptStop pads the last partial page with line feeds before closing.
    ''' </summary>
    Dim FillRestLines_v As Boolean = True
    Dim LinesPrinted_v As Integer = 0
    Dim PagesPrinted_v As Integer = 0

    ''' <summary>
    ''' Without page settings, a new tPgSettings set to the HisabBill paper is used. For Lpt the
    ''' name is sent through LptStart as the first printed line, for File it becomes the file name,
    ''' and for Table it is not used; a typ outside the three cases opens no channel.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal typ As eLinesTyp, Optional ByVal pgSettings As tPgSettings = Nothing, Optional ByVal nEjector As Integer = 0, Optional ByVal nSummaryBand As Integer = 0)
        If pgSettings Is Nothing = True Then
            pgSettings = New tPgSettings
            With pgSettings
                .SetPaper(.Papers.HisabBill)
            End With
        End If

        Me.PgSettings_v = pgSettings

        Me.LineEjector_v = nEjector
        Me.SummaryBand_v = nSummaryBand

        Select Case typ
            Case eLinesTyp.Lpt
                Me.LineType_v = eLinesTyp.Lpt
                Me.LptStart(name)
            Case eLinesTyp.File
                Me.LineType_v = eLinesTyp.File
                Me.FileStart(name, "")
            Case eLinesTyp.Table
                Me.LineType_v = eLinesTyp.Table
                Me.TableStart(pgSettings)
        End Select
    End Sub

#Region "LinesPrint2Lpt"

    Public ReadOnly Property LineEjector() As Integer
        Get
            Return Me.LineEjector_v
        End Get
    End Property

    Public ReadOnly Property LineType() As eLinesTyp
        Get
            Return Me.LineType_v
        End Get
    End Property


    Public ReadOnly Property PgSettings() As tPgSettings
        Get
            Return Me.PgSettings_v
        End Get
    End Property

    Public Property ShowMarginBoundsInPreview() As Boolean
        Get
            Return Me.ShowMarginBoundsInPreview_v
        End Get
        Set(ByVal Value As Boolean)
            Me.ShowMarginBoundsInPreview_v = Value
        End Set
    End Property

    Public ReadOnly Property EjectPaper() As String
        Get
            ' Form feed character, sent by LptStop to eject the page.
            Return ChrW(12)
        End Get
    End Property

    Public ReadOnly Property LineFeed() As String
        Get
            ' An escape character followed by a line feed; ToFile and ToLpt count each occurrence
            ' of this pair as one extra line, so breaks inside a string are counted only when made
            ' with it.
            Return ChrW(27) & vbLf
        End Get
    End Property

    Public ReadOnly Property LineFeed(ByVal nos As Integer) As String
        Get
            ' Repeats the pair nos times, so nos 3 gives six characters; zero or negative still
            ' gives one pair.
            If nos > 0 Then
                Dim rValue As String = ""
                For J As Integer = 0 To nos - 1
                    rValue &= ChrW(27) & vbLf
                Next
                Return rValue
            Else
                Return ChrW(27) & vbLf
            End If
        End Get
    End Property

    Public ReadOnly Property RollbackLine() As String
        Get
            ' Escape sequence that FileStart writes, repeated LineEjector times, as the first line
            ' of a file.
            Return ChrW(27) & "j$"
        End Get
    End Property

    Public ReadOnly Property RollbackLine(ByVal nos As Integer) As String
        Get
            ' Zero or negative counts give a single sequence, as with LineFeed.
            If nos > 0 Then
                Dim rValue As String = ""
                For J As Integer = 0 To nos - 1
                    rValue &= ChrW(27) & "j$"
                Next
                Return rValue
            Else
                Return Me.RollbackLine
            End If
        End Get
    End Property

    Public ReadOnly Property DateCur() As String
        Get
            Dim txtDateCurr As String = DateTime.Now.ToShortDateString
            Dim dayNo As String = DateTime.Now.Day.ToString
            Dim monthNo As String = DateTime.Now.Month.ToString
            Dim yearNo As String = DateTime.Now.Year.ToString

            ' Built from the date parts rather than the short date format, so the result is
            ' day/month/year without leading zeros whatever the culture settings are.
            Dim rValue As String = dayNo & "/" & monthNo & "/" & yearNo
            Return rValue
        End Get
    End Property

    Public Function DateAny(ByVal dt As Date) As String
        Dim txtDateCurr As String = dt.ToShortDateString
        Dim dayNo As String = dt.Day.ToString
        Dim monthNo As String = dt.Month.ToString
        Dim yearNo As String = dt.Year.ToString

        ' Same layout as DateCur, for any given date.
        Dim rValue As String = dayNo & "/" & monthNo & "/" & yearNo
        Return rValue
    End Function

    Public Function FormatDec(ByVal nNum As Decimal, Optional ByVal nDec As Integer = 2) As String
        Return oLIB.Strings.NumbToString(nNum, nDec)
    End Function

    Public Function NumSpell(ByVal nNum As Decimal) As String
        Return oLIB.N2W(nNum)
    End Function


    Public ReadOnly Property SummaryBand() As Integer
        Get
            Return Me.SummaryBand_v
        End Get
    End Property


    Public ReadOnly Property PgWidth() As Integer
        Get
            Return Me.PgWidth_v
        End Get
    End Property

    Public ReadOnly Property PgHeight() As Integer
        Get
            Return Me.PgHeight_v
        End Get
    End Property

    ''' <summary>
    ''' Resets the tPgSettings object to its defaults; it is the same object the constructor
    ''' received, so the caller holding it sees the change.
    ''' </summary>
    Private Sub OnPgSettingsChanged()
        With Me.PgSettings_v
            .SetPgSettingsToDefault()
        End With
    End Sub

    Public Property FillRestLines() As Boolean
        Get
            Return Me.FillRestLines_v
        End Get
        Set(ByVal Value As Boolean)
            Me.FillRestLines_v = Value
        End Set
    End Property

    Public ReadOnly Property LinesPrinted() As Integer
        Get
            Return Me.LinesPrinted_v
        End Get
    End Property

    Public ReadOnly Property PagesPrinted() As Integer
        Get
            Return Me.PagesPrinted_v
        End Get
    End Property

    ''' <summary>
    ''' True whenever the line count is an exact multiple of PgHeight, including before any line has
    ''' been printed.
    ''' </summary>
    Public ReadOnly Property IsCurPageCompleted() As Boolean
        Get
            Return Me.LinesPrinted Mod Me.PgHeight = 0
        End Get
    End Property

    Public Function Font2Font(ByVal sourceFont As Font, ByVal siz As Single) As Font
        ' Sizes below 7 points are replaced by 10, so a zero or negative size never reaches the
        ' Font constructor.
        If siz < 7 Then siz = 10

        Return New System.Drawing.Font(sourceFont.FontFamily, siz, sourceFont.Style)
    End Function

    Public Function Font2Font(ByVal sourceFont As Font, ByVal style As FontStyle) As Font
        Return New System.Drawing.Font(sourceFont.FontFamily, sourceFont.Size, style)
    End Function

    Public Function Font2Font(ByVal sourceFont As Font, ByVal siz As Single, ByVal style As FontStyle) As Font
        If siz < 7 Then siz = 10

        Return New System.Drawing.Font(sourceFont.FontFamily, siz, style)
    End Function

    Public Function GetCasing(ByVal txt As String, Optional ByVal casing As eStrngCase = eStrngCase.Normal) As String
        ' Empty text returns at once; Normal, or any casing not listed, leaves the text as it is.
        If txt.Length <= 0 Then Return ""
        Select Case casing
            Case eStrngCase.Lower
                txt = txt.ToLower
            Case eStrngCase.Upper
                txt = txt.ToUpper
            Case eStrngCase.Proper
                txt = oLIB.Strings.ToProper(txt)
            Case eStrngCase.ProperWords
                txt = oLIB.Strings.ToProperWords(txt)
            Case eStrngCase.ProperSentence
                txt = oLIB.Strings.ToProperSentence(txt)
            Case eStrngCase.Toggle
                txt = oLIB.Strings.ToggleCase(txt)
        End Select
        Return txt

    End Function

    ''' <summary>
    ''' Wraps the text in the opening and closing control characters of the style so only that text
    ''' is affected; Normal adds nothing. Table output gets no control characters, since the table
    ''' methods take font style and size as arguments instead.
    ''' </summary>
    Private Function GetEscCode(ByVal txt As String, Optional ByVal style As eEscPrint = eEscPrint.Normal) As String
        If txt.Length <= 0 Then Return ""

        If Me.LineType = eLinesTyp.Table Then GoTo _SKIP
        Select Case style
            Case eEscPrint.Enlarged
                txt = ChrW(14) & txt & ChrW(20)
            Case eEscPrint.Compressed
                txt = ChrW(15) & txt & ChrW(18)
            Case eEscPrint.Bold
                txt = ChrW(27) & "E" & txt & ChrW(27) & "F"
        End Select

_SKIP:
        Return txt

    End Function

    Private Function GetTextAlignCode(ByVal txt As String, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal style As eEscPrint = eEscPrint.Normal, Optional ByVal leftAdj As Integer = 0) As String
        If txt.Length <= 0 Then Return ""
        leftAdj = IIf(leftAdj < 0, 0, leftAdj)
        If Me.LineType = eLinesTyp.Table Then GoTo _SKIP
        Select Case align
            Case eHoriAlign.Left
                txt = Space(leftAdj) & (txt)
            Case eHoriAlign.Center
                Dim nLen As Integer = txt.Length
                Dim nAdj As Integer = 0

                ' The centring offset allows for how wide each style prints: enlarged text counts
                ' three columns per character and compressed half a column. With PgWidth 80, a
                ' 10-character enlarged title gets (80 - 30) / 2 = 25 spaces, and a 20-character
                ' compressed one gets (80 - 10) / 2 = 35.
                Select Case style
                    Case eEscPrint.Bold
                        ' The division yields a Double that is rounded on assignment, so a
                        ' 11-character line gives 69 / 2 = 34.5, which rounds to the even 34.
                        nAdj = (Me.PgWidth - nLen) / 2
                    Case eEscPrint.Enlarged
                        nAdj = (Me.PgWidth - (nLen * 3)) / 2
                        If nAdj <= 0 Then nAdj = 0
                    Case eEscPrint.Compressed
                        nAdj = ((Me.PgWidth - (nLen / 2)) / 2)
                    Case eEscPrint.Normal
                        nAdj = (Me.PgWidth - nLen) / 2
                End Select
                ' Text wider than the page gets no leading spaces.
                If nAdj < 0 Then nAdj = 0

                txt = Space(nAdj + leftAdj) & txt
            Case eHoriAlign.Right
                ' Right alignment ignores leftAdj and the style width; text already PgWidth long
                ' or longer is left as it is.
                txt = txt.PadLeft(Me.PgWidth)
        End Select
_SKIP:
        Return txt
    End Function
    ''' <summary>
    ''' Align are best supported.
    ''' </summary>
    Public Function Line(ByVal txt As String, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal style As eEscPrint = eEscPrint.Normal, Optional ByVal casing As eStrngCase = eStrngCase.Normal, Optional ByVal leftAdj As Integer = 0) As String
        If txt.Length <= 0 Then Return ""
        txt = Me.GetCasing(txt, casing)
        ' The length is taken after casing so that the original text can be found again at the end
        ' of the aligned string.
        Dim nTxtLen As Integer = txt.Length
        txt = Me.GetTextAlignCode(txt, align, style, leftAdj)
        ' Only the trailing nTxtLen characters, the text itself, are wrapped with escape codes, so
        ' the alignment spaces in front stay outside the style. Centring TOTAL in bold at width 80
        ' gives (80 - 5) / 2 = 37.5, rounded to 38 spaces, followed by the bold-wrapped TOTAL.
        txt = txt.Substring(0, txt.Length - nTxtLen) & Me.GetEscCode(txt.Substring(txt.Length - nTxtLen), style)
        Return txt
    End Function
    ''' <summary>
    ''' Align are not best supported. Use Line() if align reqd
    ''' </summary>
    Public Function Line(ByVal txt As String, ByVal casing As eStrngCase, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal style As eEscPrint = eEscPrint.Normal) As String
        ' Forwards with leftAdj 0, so this overload cannot indent left-aligned text.
        Return Me.Line(txt, align, style, casing, 0)
    End Function
    ''' <summary>
    ''' Pad Character e.g. \.\.\. Align Left & Right & center(more memory) are supported.
    ''' </summary>
    Public Function LinePad(ByVal txt As String, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal padChar As String = "", Optional ByVal casing As eStrngCase = eStrngCase.Normal, Optional ByVal lesChrNos As Integer = 0) As String
        ' No escape codes are added, so the result is the same in every line type.
        If txt.Length <= 0 Then Return ""
        txt = Me.GetCasing(txt, casing)
        ' An empty pad string falls back to a space; PadRight and PadLeft use only the first
        ' character of padChar, converted from the string.
        If padChar.Length <= 0 Then padChar = " "
        ' lesChrNos shortens the padded width, e.g. 10 leaves 70 columns at PgWidth 80.
        Dim npls As Integer = Me.PgWidth - lesChrNos

        Select Case align
            Case eHoriAlign.Left
                txt = txt.PadRight(npls, padChar)
            Case eHoriAlign.Center
                Dim nLen As Integer = txt.Length
                Dim nAdj As Integer = 0

                nAdj = ((npls - nLen) / 2)
                If nAdj < 0 Then nAdj = 0

                ' Pads nAdj characters on each side: with npls 80 and the 6-character TOTALS, nAdj
                ' is 37 and the result is 37 + 6 + 37 = 80 characters. IIf evaluates both
                ' branches, so Replicate still runs when nAdj is 0, but its full-width result is
                ' discarded for the empty string.
                txt = IIf(nAdj > 0, Replicate(padChar, nAdj), "") + txt.PadRight((nLen + nAdj), padChar)
            Case eHoriAlign.Right
                txt = txt.PadLeft(npls, padChar)
        End Select
        Return txt
    End Function

    Public Function Text(ByVal txt As String, Optional ByVal style As eEscPrint = eEscPrint.Normal, Optional ByVal casing As eStrngCase = eStrngCase.Normal) As String
        If txt.Length <= 0 Then Return ""
        txt = Me.GetCasing(txt, casing)
        txt = Me.GetEscCode(txt, style)
        Return txt
    End Function

    Public Function Text(ByVal txt As String, ByVal casing As eStrngCase, Optional ByVal style As eEscPrint = eEscPrint.Normal) As String
        Return Me.Text(txt, style, casing)
    End Function

    Public Function Col(ByVal txt As String, ByVal nPadLength As Integer, ByVal style As eEscPrint, Optional ByVal bRight As Boolean = False, Optional ByVal casing As eStrngCase = eStrngCase.Normal) As String
        txt = Me.GetCasing(txt, casing)
        ' Longer text is cut to nPadLength - 1 characters, leaving one pad space, so a
        ' 12-character name in a 10-wide column becomes its first 9 characters plus a space, or a
        ' leading space when bRight.
        If txt.Length > nPadLength Then txt = txt.Substring(0, nPadLength - 1)
        If bRight = True Then
            txt = txt.PadLeft(nPadLength)
        Else
            txt = txt.PadRight(nPadLength)
        End If
        ' Escape codes go around the padded field, so outside Table mode they add characters
        ' beyond nPadLength.
        txt = Me.GetEscCode(txt, style)
        Return txt
    End Function

    ''' <summary>
    ''' Same as the overload above, with bRight placed before style in the argument list.
    ''' </summary>
    Public Function Col(ByVal txt As String, ByVal nPadLength As Integer, Optional ByVal bRight As Boolean = False, Optional ByVal style As eEscPrint = eEscPrint.Normal, Optional ByVal casing As eStrngCase = eStrngCase.Normal) As String
        txt = Me.GetCasing(txt, casing)
        If txt.Length > nPadLength Then txt = txt.Substring(0, nPadLength - 1)
        If bRight = True Then
            txt = txt.PadLeft(nPadLength)
        Else
            txt = txt.PadRight(nPadLength)
        End If
        txt = Me.GetEscCode(txt, style)
        Return txt
    End Function

    ''' <summary>
    ''' Casing-only overload; it adds no escape codes.
    ''' </summary>
    Public Function Col(ByVal txt As String, ByVal nPadLength As Integer, ByVal casing As eStrngCase, Optional ByVal bRight As Boolean = False) As String
        txt = Me.GetCasing(txt, casing)
        If txt.Length > nPadLength Then txt = txt.Substring(0, nPadLength - 1)
        If bRight = True Then
            txt = txt.PadLeft(nPadLength)
        Else
            txt = txt.PadRight(nPadLength)
        End If
        Return txt
    End Function

    Public Function Replicate(ByVal chr1 As String, ByVal nos As Integer) As String
        ' Zero or negative counts fall back to the full page width.
        nos = IIf(nos <= 0, Me.PgWidth, nos)
        Return oLIB.Strings.Replicate(chr1, nos)
    End Function

    Public Function Replicate(ByVal chr1 As String) As String
        Return oLIB.Strings.Replicate(chr1, Me.PgWidth)
    End Function

    ''' <summary>
    ''' The separator is added only when both parts are non-empty, so joining A with an empty string
    ''' gives just A. With bTrimmed, both the emptiness check and the result use the trimmed parts.
    ''' </summary>
    Public Function InsertComma(ByVal txt1 As String, ByVal txt2 As String, Optional ByVal cInsertChars As String = ", ", Optional ByVal bTrimmed As Boolean = True) As String
        If bTrimmed = True Then
            Return txt1.Trim + IIf(txt1.Trim.Length > 0 AndAlso txt2.Trim.Length > 0, cInsertChars, "") + txt2.Trim
        Else
            Return txt1 + IIf(txt1.Length > 0 AndAlso txt2.Length > 0, cInsertChars, "") + txt2
        End If
    End Function

#End Region

End Class

End NameSpace
