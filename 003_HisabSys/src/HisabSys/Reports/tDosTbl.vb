' Builds and renders one line of a character-based printed report, either as plain text carrying
' printer control sequences or as GDI+ drawing on a print page. An instance is either a text row
' or a column root whose Cols list holds child instances laid out left to right by character
' width. A column can carry a Sum child, made by ToSum or ToSumText, that holds a running total or
' footer text and points back to the column as its Parent. Widths are counted in characters, the
' page width comes from the pitch, and paired ratio functions convert between normal, compressed
' and enlarged print. MkRunningTotal must run over the row list before sum lines are drawn or
' written, because GetText and GetExpressionSum read each Sum's SumTotal.
Imports System.ComponentModel

Namespace HisabSys.Reports
Public Class tDosTbl
    ''' <summary>
    ''' Character pitch, CPI10 by default. It selects PgWidth, and at CPI17 it makes compressed text
    ''' count as normal width in GetText and GetExpression and sends drawing through filled paths.
    ''' </summary>
    Private Pitch_v As eDotPitch = eDotPitch.CPI10
    ''' <summary>
    ''' When True, a top-level row at CPI17 that is not compressed is drawn with ordinary DrawString
    ''' instead of a filled path (see DrawString).
    ''' </summary>
    Private SkipFullCompress_v As Boolean = False
    Private Tag_v As String = ""
    ''' <summary>
    ''' Report width in characters. No member of this class assigns it, so it stays 0 until other
    ''' code in the assembly sets it. It is the default width for text rows, centring, dash lines
    ''' and the last-column clamp.
    ''' </summary>
    Friend ReportWidth_v As Integer = 0
    ''' <summary>
    ''' Turns a character count into a drawing width in GetRect and in the column advance of
    ''' DrawColumn and DrawSumColumns, e.g. a 10-character column is 88.6 units wide.
    ''' </summary>
    Private Const POINTS_PER_CHAR As Single = 8.86076
    Private UseScale1_v As Boolean = True
    ''' <summary>
    ''' Extra share of width given to compressed text at pitches other than CPI17: a 20-character
    ''' column may hold 20 + 20 * 0.55 = 31 characters.
    ''' </summary>
    Private Const COMPRESS_FACTOR As Single = 0.55F
    ''' <summary>
    ''' Page width in characters for the current pitch; each value is 8 times the characters per
    ''' inch (8 x 17 = 136), and an unrecognised pitch falls back to 80. SetColumnAttribs clamps
    ''' column widths to it, and scale divides the printable width by it.
    ''' </summary>
    Public ReadOnly Property PgWidth() As Integer
        Get
            Select Case Pitch
                Case eDotPitch.CPI10
                    Return 80
                Case eDotPitch.CPI12
                    Return 96
                Case eDotPitch.CPI15
                    Return 120
                Case eDotPitch.CPI17
                    Return 136
                Case Else
                    Return 80
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Friend code can set the pitch here, while PitchCurrent exposes the same field read-only to
    ''' outside callers.
    ''' </summary>
    Friend Property Pitch() As eDotPitch
        Get
            Return Pitch_v
        End Get
        Set(ByVal value As eDotPitch)
            Pitch_v = value
        End Set
    End Property
    Public ReadOnly Property PitchCurrent() As eDotPitch
        Get
            Return Pitch_v
        End Get
    End Property
    Public Property SkipFullCompress() As Boolean
        Get
            Return SkipFullCompress_v
        End Get
        Set(ByVal value As Boolean)
            SkipFullCompress_v = value
        End Set
    End Property
    Friend Property Tag() As String
        Get
            Return Tag_v
        End Get
        Set(ByVal value As String)
            Tag_v = value
        End Set
    End Property


    Public ReadOnly Property ReportWidth() As Integer
        Get
            Return ReportWidth_v
        End Get
    End Property
    ''' <summary>
    ''' Proper, ProperWords, ProperSentence and Toggle are handed to oLIB.Strings. Normal, or any
    ''' other value, returns the text unchanged. Empty input returns an empty string without calling
    ''' the library, and a Nothing string fails at txt.Length.
    ''' </summary>
    Private Function GetCasing(ByVal txt As String, Optional ByVal casing As eStrngCase = eStrngCase.Normal) As String
        If txt.Length > 0 Then
            Select Case casing
                Case eStrngCase.Lower
                    Return txt.ToLower
                Case eStrngCase.Upper
                    Return txt.ToUpper
                Case eStrngCase.Proper
                    Return oLIB.Strings.ToProper(txt)
                Case eStrngCase.ProperWords
                    Return oLIB.Strings.ToProperWords(txt)
                Case eStrngCase.ProperSentence
                    Return oLIB.Strings.ToProperSentence(txt)
                Case eStrngCase.Toggle
                    Return oLIB.Strings.ToggleCase(txt)
            End Select
            Return txt
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Wraps text between a start and an end control sequence, so the style applies only to that
    ''' text. Normal, or any style not listed, returns the text unchanged; callers at CPI17 rely on
    ''' this and pass Normal to leave out the compressed codes. Empty text yields an empty string,
    ''' so no bare on/off pair is emitted.
    ''' </summary>
    Private Function GetEscCode(ByVal txt As String, Optional ByVal style As eEscPrint = eEscPrint.Normal) As String
        If txt.Length > 0 Then
            Select Case style
                Case eEscPrint.Enlarged
                    Return Chr(14) & txt & Chr(20)
                Case eEscPrint.Compressed
                    Return Chr(15) & txt & Chr(18)
                Case eEscPrint.Bold
                    Return Chr(27) & "E" & txt & Chr(27) & "F"
                Case eEscPrint.Italics
                    Return Chr(27) & "4" & txt & Chr(27) & "5"
                Case eEscPrint.Underline
                    Return Chr(27) & "-1" & txt & Chr(27) & "-0"
            End Select
            Return txt
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Each access builds a new Font object; GetFont derives its bold and enlarged fonts from it.
    ''' </summary>
    Public ReadOnly Property FontDefault() As Font
        Get
            Return New Font("Lucida Console", 10.0F, FontStyle.Regular)
        End Get
    End Property
    Public ReadOnly Property FontCompress() As Font
        Get
            Return New Font("Arial Narrow", 10.0F, FontStyle.Regular)
        End Get
    End Property
    ''' <summary>
    ''' Maps EscCode to a screen font. Bold keeps the default family and size in bold, Compressed
    ''' swaps to FontCompress, and Enlarged is bold one point larger (11). Normal, Italics and
    ''' Underline all keep the regular default font. The result feeds both DrawString and the em
    ''' size and style of path drawing.
    ''' </summary>
    Friend Function GetFont() As Font
        Dim retFont As Font = Me.FontDefault
        Select Case EscCode
            Case eEscPrint.Bold
                retFont = New Font(FontDefault.FontFamily, FontDefault.Size, FontStyle.Bold)
            Case eEscPrint.Compressed
                retFont = FontCompress
            Case eEscPrint.Enlarged
                retFont = New Font(FontDefault.FontFamily, FontDefault.Size + 1.0F, FontStyle.Bold)
        End Select
        Return retFont
    End Function
    ''' <summary>
    ''' Width is (GetWidth + WidthAdj) characters times POINTS_PER_CHAR, and height is fixed at 20.
    ''' For example, width 12 with WidthAdj 1 gives 13 x 8.86076 = 115.19, which VB rounds to the
    ''' Integer 115 for the Rectangle.
    ''' </summary>
    Friend Function GetRect(ByVal leftMargin As Single, ByVal Y As Single) As Rectangle
        Dim retRct As Rectangle = New Rectangle(leftMargin, Y, (GetWidth() + Me.WidthAdj) * POINTS_PER_CHAR, 20)
        Return retRct
    End Function
    ''' <summary>
    ''' Produces the string to draw. Normally that is the cased Text; for an object whose Parent
    ''' carries a Sum, it uses the parent's width and either the formatted SumTotal or the cased
    ''' text, depending on the parent's IsSumText. The width is then adjusted by WidthAdj and the
    ''' print style, and longer text is cropped to that width minus the column separator.
    ''' </summary>
    Private Function GetText() As String
        Dim ret As String = ""
        ret = GetCasing(Me.Text, Me.TextCase)
        Dim newText As String = GetCasing(Me.Text, Me.TextCase)


        ' Starting width: the object's own Width for a column, ReportWidth otherwise.
        Dim nLen As Integer = GetWidth()
        ' Sum children made by ToSum and ToSumText have their column as Parent, so this branch is
        ' what makes a Sum draw its running total in the column's width. SumTotal is filled in
        ' only by MkRunningTotal.
        If Not Parent Is Nothing Then
            If Parent.IsSum Then
                nLen = Parent.GetWidth()
                If Not Parent.IsSumText Then
                    ret = FormatDec(Me.SumTotal, Me.DecPlace)
                    newText = ret
                Else
                    ret = GetCasing(Me.Text, Me.TextCase)
                    newText = ret
                End If
            End If
        End If



        nLen += Me.WidthAdj
        ' Converts the character width into the count that fits in the chosen style. At CPI17,
        ' compressed text counts as normal. At other pitches, compressed gains COMPRESS_FACTOR: 10
        ' becomes 15.5, stored as 16 because VB rounds half to even. Enlarged 10 becomes 5, and
        ' Bold 10 becomes 9.8, stored as 10.
        If Pitch = eDotPitch.CPI17 Then
            If EscCode = eEscPrint.Compressed Then
                nLen = GetWidthRevised(nLen, eEscPrint.Normal)
            Else
                nLen = GetWidthRevised(nLen, EscCode)
            End If
        Else
            If EscCode = eEscPrint.Compressed Then
                nLen = nLen + nLen * COMPRESS_FACTOR
            Else
                nLen = GetWidthRevised(nLen, EscCode)
            End If
        End If

        ' A width of 0 or less means no cropping. Longer text keeps nLen minus nColSeparator_v
        ' characters, leaving a gap before the next column: width 10 with separator 1 turns
        ' 'Purchase Return' into 'Purchase ' (9 characters).
        If nLen > 0 Then 'action
            If newText.Length > nLen Then
                ret = newText.Substring(0, nLen - nColSeparator_v)
            End If
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Converts inches to characters at 10 per inch, scaled by style: Normal and Bold 1, Compressed
    ''' 1.7, Enlarged 0.5, and 1 for any other style. Inches above 8.5 are capped at 8.5, so 8
    ''' inches compressed gives 1.7 x 10 x 8 = 136, and 12 inches normal gives 85.
    ''' </summary>
    Public Function InchToChars(ByVal nnINCH As Double, Optional ByVal escStyle As eEscPrint = eEscPrint.Normal) As Integer
        Const maxWidth As Integer = 10
        Dim Ratio As Single = 1.0F
        Dim retChars As Integer = 0
        Dim DblVal As Double = IIf(nnINCH > 8.5, 8.5, nnINCH)
        Select Case escStyle
            Case eEscPrint.Normal, eEscPrint.Bold
                Ratio = 1
            Case eEscPrint.Compressed
                Ratio = 17 / 10
            Case eEscPrint.Enlarged
                Ratio = 0.5
        End Select
        retChars = Ratio * maxWidth * DblVal
        Return retChars
    End Function
    ''' <summary>
    ''' Integer overload with the same ratios. Here the 8.5 cap is stored into an Integer, which VB
    ''' rounds to even, so any value above 8 becomes 8; 10 inches normal gives 80.
    ''' </summary>
    Public Function InchToChars(ByVal nnINCH As Integer, Optional ByVal escStyle As eEscPrint = eEscPrint.Normal) As Integer
        Const maxWidth As Integer = 10
        Dim Ratio As Single = 1.0F
        Dim retChars As Integer = 0
        Dim DblVal As Integer = IIf(nnINCH > 8.5, 8.5, nnINCH)
        Select Case escStyle
            Case eEscPrint.Normal, eEscPrint.Bold
                Ratio = 1
            Case eEscPrint.Compressed
                Ratio = 17 / 10
            Case eEscPrint.Enlarged
                Ratio = 0.5
        End Select
        retChars = Ratio * maxWidth * DblVal
        Return retChars
    End Function
    ''' <summary>
    ''' Converts the length of the given string, not a number it holds, to inches. A character is
    ''' 0.1 inch for Normal and Bold, 1/17 for Compressed, 1/5 for Enlarged, and 0.1 otherwise. With
    ''' bAbs the result is rounded up to a whole inch, e.g. 25 normal characters give 2.5, or 3 with
    ''' bAbs.
    ''' </summary>
    Public Function CharsToInch(ByVal nnCHAR As String, Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, Optional ByVal bAbs As Boolean = False) As Double
        Dim oneChar As Single = 0.1 'defautl 0.1"
        Dim nChar As Integer = nnCHAR.Length
        Dim retVal As Double = 0
        Select Case escStyle
            Case eEscPrint.Normal, eEscPrint.Bold
                oneChar = 0.1
            Case eEscPrint.Compressed
                oneChar = 1 / 17
            Case eEscPrint.Enlarged
                oneChar = 1 / 5
        End Select
        retVal = oneChar * nChar
        If bAbs Then retVal = Math.Ceiling(retVal)
        Return retVal
    End Function
    ''' <summary>
    ''' Same conversion for a character count: 12 enlarged characters take 12 x 0.2 = 2.4 inches, or
    ''' 3 with bAbs.
    ''' </summary>
    Public Function CharsToInch(ByVal nChar As Integer, Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, Optional ByVal bAbs As Boolean = False) As Double
        Dim oneChar As Single = 0.1 'defautl 0.1"
        Dim retVal As Double = 0
        Select Case escStyle
            Case eEscPrint.Normal, eEscPrint.Bold
                oneChar = 0.1
            Case eEscPrint.Compressed
                oneChar = 1 / 17
            Case eEscPrint.Enlarged
                oneChar = 1 / 5
        End Select
        retVal = oneChar * nChar
        If bAbs Then retVal = Math.Ceiling(retVal)
        Return retVal
    End Function
    '------------------------------------------------------------------------
#Region "SCALE"
    ''' <summary>
    ''' Two fixed scale values for CPI17 output; UseScale1 picks which one GetScale returns.
    ''' </summary>
    Public ReadOnly Property Scale1() As Single
        Get
            Return 8.625
        End Get
    End Property
    Public ReadOnly Property Scale2() As Single
        Get
            Return 8.6
        End Get
    End Property
    Public Property UseScale1() As Boolean
        Get
            Return UseScale1_v
        End Get
        Set(ByVal value As Boolean)
            UseScale1_v = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Scale1 (8.625) or Scale2 (8.6) according to UseScale1. The overload multiplies it by
    ''' a character count, so 10 characters with Scale1 give 86.25.
    ''' </summary>
    Private Function GetScale() As Single 'This is for 17cpi
        If UseScale1 Then Return Scale1 Else Return Scale2
    End Function
    Private Function GetScale(ByVal n As Integer) As Single 'This is for 17cpi
        Return Me.GetScale() * n
    End Function
    ''' <summary>
    ''' Width of one character in inches for a pitch; a pitch outside the four cases leaves the
    ''' Single at 0.
    ''' </summary>
    Public Function OneCharTakeInch(ByVal cpi As eDotPitch) As Single
        Dim toReturn As Single
        Select Case cpi
            Case eDotPitch.CPI10
                toReturn = 1 / 10
            Case eDotPitch.CPI12
                toReturn = 1 / 12
            Case eDotPitch.CPI15
                toReturn = 1 / 15
            Case eDotPitch.CPI17
                toReturn = 1 / 17
        End Select
        Return toReturn
    End Function
    ''' <summary>
    ''' Converts a width counted in styled characters back to normal characters through
    ''' EscToNormalRatio: 17 compressed gives 10, and 10 enlarged gives 20. Widths of 0 or less give
    ''' 0.
    ''' </summary>
    Private Function GetLenRevised(ByVal nWidth As Integer, ByVal escStyle As eEscPrint) As Integer
        If nWidth > 0 Then
            Return nWidth * EscToNormalRatio(escStyle)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' How many characters of a style fit in the space of one normal character. For each style it
    ''' is the reciprocal of EscToNormalRatio (0.5 and 2, 0.98 and 1/0.98, 1.7 and 10/17), so
    ''' converting one way and back gives roughly the starting width.
    ''' </summary>
    Public Function NormalToEscRatio(ByVal escStyle As eEscPrint) As Single
        Select Case escStyle
            Case eEscPrint.Enlarged
                Return 0.5
            Case eEscPrint.Bold
                Return 0.98
            Case eEscPrint.Compressed
                Return 17 / 10
            Case Else
                Return 1.0
        End Select
    End Function
    ''' <summary>
    ''' Converts a width in normal characters to characters of the given style, rounded to Integer:
    ''' 20 compressed gives 34, and 20 enlarged gives 10. Non-positive widths come back as they are
    ''' rather than 0. GetText and the padding in GetExpression and GetExpressionSum depend on it.
    ''' </summary>
    Private Function GetWidthRevised(ByVal nWidth As Integer, ByVal escStyle As eEscPrint) As Integer
        If nWidth > 0 Then
            Return nWidth * NormalToEscRatio(escStyle)
        Else
            Return nWidth
        End If
    End Function
    Public Function EscToNormalRatio(ByVal escStyle As eEscPrint) As Single
        Select Case escStyle
            Case eEscPrint.Enlarged
                Return 2
            Case eEscPrint.Bold
                Return 1 / 0.98
            Case eEscPrint.Compressed
                Return 10 / 17
            Case Else
                Return 1.0
        End Select
    End Function
    ''' <summary>
    ''' Space a string takes in normal characters: its trimmed length times EscToNormalRatio.
    ''' 'TOTAL' enlarged counts as 10, and 17 compressed characters count as 10. The emptiness check
    ''' is on the untrimmed text, so all-space text passes it but still measures 0.
    ''' </summary>
    Public Function GetTextLength(ByVal txt As String, ByVal escStyle As eEscPrint) As Integer
        If txt.Length > 0 Then
            Return txt.Trim.Length * EscToNormalRatio(escStyle)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' These overloads measure with this object's own EscCode; the parameterless one measures Text.
    ''' </summary>
    Friend Function GetTextLength(ByVal txt As String) As Integer
        Return GetTextLength(txt, EscCode)
    End Function
    Friend Function GetTextLength() As Integer
        Return GetTextLength(Text, EscCode)
    End Function
    ''' <summary>
    ''' Number of leading spaces that place text in a width. A width of 0 or less falls back to
    ''' ReportWidth, and Enlarged text is limited to 80. Centre gives leftAdj + (width - length) / 2
    ''' rounded by CInt, right gives leftAdj + width - length, and left gives leftAdj; negatives
    ''' become 0. Example: 'REPORT' in 80 normal gives 37 centred and 74 right, while enlarged it
    ''' measures 12 and centres at 34.
    ''' </summary>
    Friend Function GetLeftSpace(ByVal txt As String, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, Optional ByVal leftAdj As Integer = 0, Optional ByVal nWidth As Integer = 0) As Integer
        If txt.Length > 0 Then
            If nWidth <= 0 Then nWidth = ReportWidth
            If escStyle = eEscPrint.Enlarged Then
                If nWidth > 80 Then nWidth = 80
            End If
            Dim nLen As Integer = GetTextLength(txt, escStyle)
            Dim retSpace As Integer = leftAdj
            Select Case align
                Case eHoriAlign.Left 'to Left
                Case eHoriAlign.Center 'to Center
                    retSpace += CInt((nWidth - nLen) / 2)
                Case eHoriAlign.Right 'to Right
                    retSpace += nWidth - nLen
            End Select
            If retSpace < 0 Then retSpace = 0
            Return retSpace
        Else
            ' Empty text skips the clamp, so a negative leftAdj is returned as it is.
            Return (0 + leftAdj)
        End If
    End Function

    ''' <summary>
    ''' These shortcut overloads pass this object's Align, EscCode and LeftAdj. The leftAdj
    ''' parameter they declare is not forwarded, and the first overload measures Text.
    ''' </summary>
    Friend Function GetLeftSpace(ByVal nWidth As Integer, Optional ByVal leftAdj As Integer = 0) As Integer
        Return GetLeftSpace(Text, Me.Align, Me.EscCode, Me.LeftAdj, nWidth)
    End Function
    Friend Function GetLeftSpace(ByVal txt As String, ByVal nWidth As Integer, Optional ByVal leftAdj As Integer = 0) As Integer
        Return GetLeftSpace(txt, Me.Align, Me.EscCode, Me.LeftAdj, nWidth)
    End Function
    ''' <summary>
    ''' Measures Text against Width, which is the column width for columns. When Width is 0, the
    ''' main overload falls back to ReportWidth.
    ''' </summary>
    Friend Function GetLeftSpace() As Integer
        Return GetLeftSpace(Me.Text, Me.Align, Me.EscCode, Me.LeftAdj, Me.Width)
    End Function
#End Region
#Region "DRAWING - TEXT ALIGN CONTROL"
    ''' <summary>
    ''' Builds a new StringFormat on each access, mapping Align to GDI+ horizontal alignment: Center
    ''' to Center, Right to Far, and anything else to Near.
    ''' </summary>
    Friend ReadOnly Property Sf() As System.Drawing.StringFormat
        Get
            Dim alignment As New System.Drawing.StringFormat
            Select Case Me.Align
                Case eHoriAlign.Center
                    alignment.Alignment = System.Drawing.StringAlignment.Center
                Case eHoriAlign.Right
                    alignment.Alignment = System.Drawing.StringAlignment.Far
                Case Else
                    alignment.Alignment = System.Drawing.StringAlignment.Near
            End Select
            Return alignment
        End Get
    End Property
    ''' <summary>
    ''' Same mapping, for an alignment given by the caller instead of Align.
    ''' </summary>
    Friend Function GetSf(ByVal align As eHoriAlign) As System.Drawing.StringFormat
        Dim alignment As New System.Drawing.StringFormat
        Select Case align
            Case eHoriAlign.Center
                alignment.Alignment = System.Drawing.StringAlignment.Center
            Case eHoriAlign.Right
                alignment.Alignment = System.Drawing.StringAlignment.Far
            Case Else
                alignment.Alignment = System.Drawing.StringAlignment.Near
        End Select
        Return alignment
    End Function
#End Region
    '------------------------------------------------------------------------
    Friend Function GetExpression(Optional ByVal bEscCodeRemove As Boolean = False) As String
        ' Builds this row as one text line. For a column root, it joins every column after
        ' cropping it, padding it to its styled width and optionally wrapping it in control
        ' sequences. For a text row, it applies casing and leading spaces for alignment. With
        ' bEscCodeRemove True no control sequences are added, which is the form DgvExpression and
        ' ToDgv put into the grid.
        Dim txt As String = ""

        If Cols.Count > 0 Then 'is Column
            Dim sLine As String = ""
            Dim nLastWidth As Integer = 0
            Dim nFillColumn As Integer = 0

            For Each oCol As tDosTbl In Cols
                ' Casing comes from each column's own Text and TextCase.
                txt = oCol.GetCasing(oCol.Text, oCol.TextCase)

                Dim bLast As Boolean = False
                If oCol.Index = Cols.Count - 1 Then bLast = True

                ' Align is reset from the column's right-align flag on every call, so a value set
                ' directly on a column's Align is overwritten here.
                If oCol.bRightAlignCol_v Then
                    oCol.Align = eHoriAlign.Right
                Else
                    oCol.Align = eHoriAlign.Left
                End If
                Dim nLen As Integer = oCol.Width
                Dim nColSeparator As Integer = oCol.ColumnSeparator
                ' The last column gets no trailing separator and is cut so the columns stay within
                ' ReportWidth. With ReportWidth 80 and earlier widths totalling 70, a last column
                ' of 15 is reduced to 10.
                If Cols.Count - 1 = oCol.Index Then 'Last column
                    nColSeparator = 0
                    If nLen > ReportWidth - nLastWidth Then nLen = ReportWidth - nLastWidth
                End If

                ' At CPI17, compressed columns are padded as if normal; other styles use
                ' GetWidthRevised.
                If oCol.Pitch = eDotPitch.CPI17 Then
                    'Text cropped to nLen
                    If txt.Length > nLen - nColSeparator Then txt = txt.Substring(0, nLen - nColSeparator)
                    'Text Align to Left or Right
                    If oCol.bRightAlignCol_v Then
                        If oCol.EscCode = eEscPrint.Compressed Then
                            txt = txt.PadLeft(oCol.GetWidthRevised(oCol.Width, eEscPrint.Normal))
                        Else
                            txt = txt.PadLeft(oCol.GetWidthRevised(oCol.Width, oCol.EscCode))
                        End If
                        ' Right alignment pads to the full styled width, drops the first
                        ' nColSeparator characters and appends that many spaces, so the gap
                        ' follows the number. With width 10 and separator 1, '123.45' becomes '
                        ' 123.45 ' (10 characters).
                        txt = txt.Substring(nColSeparator) & Space(nColSeparator)
                    Else
                        If oCol.EscCode = eEscPrint.Compressed Then
                            ' Left alignment pads to the styled width minus the separator and then
                            ' adds the separator spaces, giving the same total width.
                            txt = txt.PadRight(oCol.GetWidthRevised(oCol.Width, eEscPrint.Normal) - nColSeparator) & Space(nColSeparator)
                        Else
                            txt = txt.PadRight(oCol.GetWidthRevised(oCol.Width, oCol.EscCode) - nColSeparator) & Space(nColSeparator)
                        End If
                    End If
                Else
                    'Text cropped to nLen
                    If txt.Length > nLen - nColSeparator Then
                        ' At other pitches, a compressed column may hold up to Width * 1.55
                        ' characters before it is cut. Width 10 allows 15.5, and longer text is
                        ' cut to 14.5, rounded to 14 characters. Other styles are cut to nLen
                        ' minus the separator.
                        If oCol.EscCode = eEscPrint.Compressed Then
                            If txt.Length > oCol.Width + oCol.Width * COMPRESS_FACTOR Then
                                txt = txt.Substring(0, oCol.Width + oCol.Width * COMPRESS_FACTOR - nColSeparator)
                            End If
                        Else
                            txt = txt.Substring(0, nLen - nColSeparator)
                        End If
                    End If

                    'Text Align to Left or Right
                    If oCol.bRightAlignCol_v Then
                        ' Padding uses the styled width, so a compressed column of 10 is padded to
                        ' 17 characters and an enlarged one to 5.
                        txt = txt.PadLeft(oCol.GetWidthRevised(oCol.Width, oCol.EscCode))
                        txt = txt.Substring(nColSeparator) & Space(nColSeparator)
                    Else
                        txt = txt.PadRight(oCol.GetWidthRevised(oCol.Width, oCol.EscCode) - nColSeparator) & Space(nColSeparator)
                    End If
                End If
                ' Control sequences wrap the already padded text, so the padding prints in the
                ' same style. At CPI17, compressed columns get no sequences because GetEscCode
                ' returns the text unchanged for Normal.
                If bEscCodeRemove = False Then
                    If oCol.Pitch = eDotPitch.CPI17 Then
                        If oCol.EscCode = eEscPrint.Compressed Then
                            txt = oCol.GetEscCode(txt, eEscPrint.Normal)
                        Else
                            txt = oCol.GetEscCode(txt, oCol.EscCode)
                        End If
                    Else
                        txt = oCol.GetEscCode(txt, oCol.EscCode)
                    End If
                End If
                ' nLastWidth accumulates normal widths so that the last column can be clamped to
                ' what remains of ReportWidth.
                sLine &= txt
                nFillColumn += 1
                nLastWidth += oCol.Width
            Next
            txt = sLine
        Else
            ' Text-row branch; empty Text returns an empty string with no spaces or sequences.
            txt = Me.Text
            If txt.Length > 0 Then 'Action
                txt = GetCasing(txt, Me.TextCase)
                ' Leading space is measured against ReportWidth with this row's Align, EscCode and
                ' LeftAdj, before any control sequence is added, so the sequences do not count
                ' toward the length.
                Dim LeftSpace As Integer = GetLeftSpace(txt, ReportWidth, 0)
                If Not bEscCodeRemove Then
                    If Pitch = eDotPitch.CPI17 Then
                        If EscCode = eEscPrint.Compressed Then
                            txt = GetEscCode(txt, eEscPrint.Normal)
                        Else
                            txt = GetEscCode(txt, EscCode)
                        End If
                    Else
                        txt = GetEscCode(txt, EscCode)
                    End If
                End If
                If Not bEscCodeRemove Then
                    ' With control sequences kept, the precomputed LeftSpace is always used, since
                    ' it already holds the alignment.
                    txt = Space(LeftSpace) & txt
                Else
                    ' Without sequences, left alignment uses LeftSpace, but centre and right are
                    ' recomputed from the raw string length against ReportWidth, leaving out style
                    ' ratios and LeftAdj. For example, 'REPORT' in 80 gets 37 spaces when centred
                    ' and is padded to 80 when right-aligned.
                    Select Case Align 'padding = nWidth
                        Case eHoriAlign.Left 'to Left
                            txt = Space(LeftSpace) & txt
                        Case eHoriAlign.Center 'to Center
                            txt = Space(Math.Max(0, CInt((ReportWidth - txt.Length) / 2))) & txt
                        Case eHoriAlign.Right 'to Right
                            txt = txt.PadLeft(ReportWidth)
                    End Select
                End If
            End If
        End If
        Return txt
    End Function
    '------------------------------------------------------------------------
    Friend Function DgvExpression() As String
        ' The row's text without control sequences, the form placed in the grid.
        Dim ret As String = GetExpression(True)
        Dim retStr As String = ret
        Return retStr
    End Function
    '------------------------------------------------------------------------
    Public Function GetNew() As tDosTbl
        ' Creates an empty sibling that shares this object's PgSettings instance and Pitch, with
        ' its width preset to this ReportWidth; CloneDeep creates its columns through it.
        Dim ret As New tDosTbl(PgSettings)
        ret.Pitch = Me.Pitch
        ret.Width_v = ReportWidth
        Return ret
    End Function

    Public ReadOnly Property RsSymbol() As String
        Get
            Return "Rs."
        End Get
    End Property
    '------------------------------------------------------------------------
#Region "COMMON FUNCTIONS IS USED OFTEN"
    ''' <summary>
    ''' Decimal formatting is handed to oLIB.Strings.NumbToString with nDec decimals (2 by default);
    ''' GetText and GetExpressionSum format running totals through it.
    ''' </summary>
    Public Function FormatDec(ByVal nNum As Decimal, Optional ByVal nDec As Integer = 2) As String
        Return oLIB.Strings.NumbToString(nNum, nDec)
    End Function
    ''' <summary>
    ''' Hands the amount to oLIB.N2W and returns its result unchanged.
    ''' </summary>
    Public Function NumSpell(ByVal nNum As Decimal) As String
        Return oLIB.N2W(nNum)
    End Function

    ''' <summary>
    ''' Repeats chr1 nos times through oLIB.Strings.Replicate; a count of 0 or less means
    ''' ReportWidth. The overloads without a count use ReportWidth, and those without a character
    ''' use '-', which is how the rule above a sum line is built.
    ''' </summary>
    Friend Function Replicate(ByVal chr1 As String, ByVal nos As Integer) As String
        nos = IIf(nos <= 0, ReportWidth, nos)
        Return oLIB.Strings.Replicate(chr1, nos)
    End Function
    Friend Function Replicate(ByVal chr1 As String) As String
        Return oLIB.Strings.Replicate(chr1, ReportWidth)
    End Function
    Friend Function Replicate(ByVal nos As Integer) As String
        nos = IIf(nos <= 0, ReportWidth, nos)
        Return oLIB.Strings.Replicate("-", nos)
    End Function
    Friend Function Replicate() As String
        Return oLIB.Strings.Replicate("-", ReportWidth)
    End Function
    ''' <summary>
    ''' Joins two strings, putting cInsertChars between them only when both are non-empty: 'A' and
    ''' 'B' give 'A, B', while 'A' and '' give 'A'. With bTrimmed both parts are trimmed for the
    ''' test and for the result; otherwise whitespace counts as content.
    ''' </summary>
    Public Function InsertComma(ByVal txt1 As String, ByVal txt2 As String, Optional ByVal cInsertChars As String = ", ", Optional ByVal bTrimmed As Boolean = True) As String
        If bTrimmed Then
            Return txt1.Trim + IIf(txt1.Trim.Length > 0 AndAlso txt2.Trim.Length > 0, cInsertChars, "") + txt2.Trim
        Else
            Return txt1 + IIf(txt1.Length > 0 AndAlso txt2.Length > 0, cInsertChars, "") + txt2
        End If
    End Function
#End Region
    '------------------------------------------------------------------------
    Public Sub New(ByVal pgSettings As tPgSettings)
        ' A Nothing settings object is replaced with a new tPgSettings, so PgSettings is never
        ' Nothing when drawing or in GetNew.
        If pgSettings Is Nothing Then pgSettings = New tPgSettings
        PgSettings_v = pgSettings
    End Sub
    '------------------------------------------------------------------------
    Private SummaryBand_v As Boolean = False
    ''' <summary>
    ''' The band flags are stored and copied by Clone and CloneDeep; nothing else in this class
    ''' reads them.
    ''' </summary>
    Friend Property SummaryBand() As Boolean
        Get
            Return SummaryBand_v
        End Get
        Set(ByVal value As Boolean)
            SummaryBand_v = value
        End Set
    End Property
    Private DetailBandTitle_v As Boolean = False
    Friend Property DetailBandTitle() As Boolean
        Get
            Return DetailBandTitle_v
        End Get
        Set(ByVal value As Boolean)
            DetailBandTitle_v = value
        End Set
    End Property
    Private DetailBand_v As Boolean = False
    Friend Property DetailBand() As Boolean
        Get
            Return DetailBand_v
        End Get
        Set(ByVal value As Boolean)
            DetailBand_v = value
        End Set
    End Property
    Private PgSettings_v As tPgSettings
    Public ReadOnly Property PgSettings() As tPgSettings
        Get
            Return PgSettings_v
        End Get
    End Property
    Private Text_v As String = ""
    Public Property Text() As String
        Get
            Return Text_v
        End Get
        Set(ByVal value As String)
            ' Dot-line objects ignore new text. Clone and CloneDeep set Text before IsDotLine, so
            ' the copy takes the source's Text unless the target was already a dot line.
            If Me.IsDotLine Then Exit Property
            Text_v = value
        End Set
    End Property
    ''' <summary>
    ''' For columns, GetExpression overwrites Align to match the right-align flag.
    ''' </summary>
    Private Align_v As eHoriAlign = eHoriAlign.Left
    Public Property Align() As eHoriAlign
        Get
            Return Align_v
        End Get
        Set(ByVal value As eHoriAlign)
            Align_v = value
        End Set
    End Property
    ''' <summary>
    ''' Extra leading space: GetLeftSpace counts it in characters, but DrawString adds it directly
    ''' as drawing units.
    ''' </summary>
    Private LeftAdj_v As Integer = 0
    Public Property LeftAdj() As Integer
        Get
            Return LeftAdj_v
        End Get
        Set(ByVal value As Integer)
            LeftAdj_v = value
        End Set
    End Property
    ''' <summary>
    ''' Print style. It selects the control sequences, the font and the width ratios, and Compressed
    ''' also switches drawing to filled paths.
    ''' </summary>
    Private EscCode_v As eEscPrint = eEscPrint.Normal
    Public Property EscCode() As eEscPrint
        Get
            Return EscCode_v
        End Get
        Set(ByVal value As eEscPrint)
            EscCode_v = value
        End Set
    End Property
    Private TextCase_v As eStrngCase = eStrngCase.Normal
    Public Property TextCase() As eStrngCase
        Get
            Return TextCase_v
        End Get
        Set(ByVal value As eStrngCase)
            TextCase_v = value
        End Set
    End Property
    ''' <summary>
    ''' Column right-align flag, set by SetColumnAttribs and copied by Clone; GetExpression and
    ''' GetExpressionSum choose left or right padding from it.
    ''' </summary>
    Private bRightAlignCol_v As Boolean = False
    ''' <summary>
    ''' Trailing gap in characters after a column, 1 by default; GetText crops by it, and the last
    ''' column in a text line drops it.
    ''' </summary>
    Private nColSeparator_v As Integer = 1
    ''' <summary>
    ''' Turns this object into a column. Any width above PgWidth or below 0 becomes PgWidth, so at
    ''' CPI10 both 100 and -1 become 80. The separator count is stored and Align is set from bRight.
    ''' Set Pitch first, since PgWidth depends on it.
    ''' </summary>
    Public Sub SetColumnAttribs(ByVal nPadLength As Integer, Optional ByVal bRight As Boolean = False, Optional ByVal nColSeparator As Integer = 1)
        If nPadLength > PgWidth OrElse nPadLength < 0 Then nPadLength = PgWidth
        Me.IsItColumn_v = True
        Me.Width_v = nPadLength
        Me.nColSeparator_v = nColSeparator
        Me.bRightAlignCol_v = bRight
        If bRight Then
            Me.Align = eHoriAlign.Right
        Else
            Me.Align = eHoriAlign.Left
        End If
    End Sub
    Public ReadOnly Property ColumnRightAlign() As Boolean
        Get
            Return Me.bRightAlignCol_v
        End Get
    End Property
    Public ReadOnly Property ColumnSeparator() As Integer
        Get
            Return Me.nColSeparator_v
        End Get
    End Property
    ''' <summary>
    ''' Starts at 0, because ReportWidth_v is still 0 when field initialisers run; SetColumnAttribs,
    ''' GetNew and the clone methods give it a value.
    ''' </summary>
    Private Width_v As Integer = ReportWidth
    Public ReadOnly Property Width() As Integer
        Get
            Return Width_v
        End Get
    End Property
    Friend Function GetWidth() As Integer
        If IsItColumn Then Return Me.Width Else Return ReportWidth
    End Function
    ''' <summary>
    ''' Extra characters added to the width in GetRect and GetText. DrawColumn and DrawSumColumns
    ''' set it to 1 on the last column, and on a Sum it also widens the sum cell.
    ''' </summary>
    Private WidthAdj_v As Integer = 0
    Friend Property WidthAdj() As Integer
        Get
            Return WidthAdj_v
        End Get
        Set(ByVal value As Integer)
            WidthAdj_v = value
        End Set
    End Property

    Private IsItColumn_v As Boolean
    Friend ReadOnly Property IsItColumn() As Boolean
        Get
            Return IsItColumn_v
        End Get
    End Property
    ''' <summary>
    ''' A row counts as a column root as soon as its Cols list has any entry.
    ''' </summary>
    Public ReadOnly Property IsColumnRoot() As Boolean
        Get
            Return Cols.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Child columns in print order. Their Index values are compared with Cols.Count - 1 to find
    ''' the last column, so each Index must match its list position.
    ''' </summary>
    Private Cols_v As New List(Of tDosTbl)
    Public ReadOnly Property Cols() As List(Of tDosTbl)
        Get
            Return Cols_v
        End Get
    End Property
    Private Index_v As Integer = 0
    Friend Property Index() As Integer
        Get
            Return Index_v
        End Get
        Set(ByVal value As Integer)
            Index_v = value
        End Set
    End Property

    ''' <summary>
    ''' Set for Sum children by ToSum and ToSumText, and otherwise through SetParent; GetText and
    ''' DrawString read it.
    ''' </summary>
    Private Parent_v As tDosTbl = Nothing
    Friend ReadOnly Property Parent() As tDosTbl
        Get
            Return Parent_v
        End Get
    End Property
    Friend Sub SetParent(Optional ByVal myParent As tDosTbl = Nothing)
        Parent_v = myParent
    End Sub
    '------------------------------------------------------------------------
    Friend DosTable As DosTable = Nothing
    ''' <summary>
    ''' When DosTable is Nothing these grid methods do nothing. This one adds the row's text without
    ''' control sequences as a new grid row, and for a row without columns it also gives that grid
    ''' row the font of its EscCode from GetFont.
    ''' </summary>
    Friend Sub ToDgv()
        If Not DosTable Is Nothing Then
            Dim oDVG As HisabSys.Controls.DataGridView = DosTable.oDVG
            oDVG.Rows.Add(GetExpression(True))
            If Me.Cols.Count = 0 Then _
            DosTable.oDVG.Rows(oDVG.RowCount - 1).DefaultCellStyle.Font = GetFont()
            oDVG = Nothing
        End If
    End Sub
    Friend Sub ToDgv(ByVal txt As String)
        If Not DosTable Is Nothing Then
            Dim oDVG As HisabSys.Controls.DataGridView = DosTable.oDVG
            oDVG.Rows.Add(txt)
            oDVG = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Adds an empty grid row, giving a blank line in the grid.
    ''' </summary>
    Friend Sub ToDgvNul()
        If Not DosTable Is Nothing Then
            Dim oDVG As HisabSys.Controls.DataGridView = DosTable.oDVG
            oDVG.Rows.Add()
            oDVG = Nothing
        End If
    End Sub
    '------------------------------------------------------------------------
    Private Sum_v As tDosTbl = Nothing
    Friend ReadOnly Property Sum() As tDosTbl
        Get
            Return Sum_v
        End Get
    End Property
    ''' <summary>
    ''' Attaches a Sum child holding nValue. The child copies this column's layout through Clone,
    ''' takes its own decimals, style, alignment (right by default) and width adjustment, and points
    ''' back to this column. This column is marked as a numeric sum, and a second call replaces the
    ''' earlier Sum. The running total is filled in later by MkRunningTotal.
    ''' </summary>
    Public Sub ToSum(ByVal nValue As Decimal, Optional ByVal nSumDecPlace As Integer = 2, Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, Optional ByVal nAdjWidth As Integer = 0, Optional ByVal align As eHoriAlign = eHoriAlign.Right)
        If Not IsNumeric(nValue) Then Exit Sub
        Sum_v = New tDosTbl(PgSettings)
        If IsNothing(Sum) Then Exit Sub

        ' Clone runs first so that the explicit settings below override the copied ones.
        Sum_v.Clone(Me)
        With Sum
            .Value = nValue
            .Parent_v = Me
            .DecPlace = nSumDecPlace
            Me.IsSumText_v = False
            .Align = align
            .EscCode = escStyle
            .WidthAdj = nAdjWidth
        End With

    End Sub
    ''' <summary>
    ''' Works like ToSum, but the Sum shows fixed text, left-aligned by default. IsSumText makes
    ''' GetExpressionSum, GetText and MkRunningTotal treat the column as text rather than a total.
    ''' </summary>
    Public Sub ToSumText(ByVal cText As String, Optional ByVal nAdjWidth As Integer = 0, Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal txtCase As eStrngCase = eStrngCase.Normal)
        Sum_v = New tDosTbl(PgSettings)
        If IsNothing(Sum) Then Exit Sub

        Sum_v.Clone(Me)
        IsSumText_v = True
        With Sum
            .Text = cText
            .Parent_v = Me
            .WidthAdj = nAdjWidth
            .Align = align
            .EscCode = escStyle
            .TextCase = txtCase
        End With
    End Sub
    Friend Function GetExpressionSum(Optional ByVal bEscCodeRemove As Boolean = False) As String
        ' Builds the sum line of a column root as text. Columns without a Sum become blank space
        ' of their width. Sum columns show their formatted SumTotal or their sum text, cropped and
        ' padded as in GetExpression but with the Sum's settings. A row without columns returns an
        ' empty string.
        Dim txt As String = ""

        If Cols.Count > 0 Then 'is Column
            Dim sLine As String = ""
            Dim nLastWidth As Integer = 0
            Dim nFillColumn As Integer = 0
            Dim nLastColGap As Integer = 0

            For Each oCol As tDosTbl In Cols
                If Not oCol.IsSum Then
                    ' A plain column is replaced by spaces of its width, less any gap that a
                    ' preceding first-column sum borrowed with its WidthAdj.
                    sLine &= Space(oCol.Width - nLastColGap) 'Line continue "Space(n)"
                    nLastColGap = 0
                    GoTo NOCOLGAP
                End If
                If Not oCol.IsSumText Then
                    txt = oCol.FormatDec(oCol.Sum.SumTotal, oCol.Sum.DecPlace)
                Else
                    txt = oCol.GetCasing(oCol.Sum.Text, oCol.Sum.TextCase)
                End If
                ' A sum may be wider than its column by Sum.WidthAdj. For columns after the first,
                ' that many characters are removed from the end of the line built so far, so a
                ' WidthAdj of 3 makes this column's text start 3 positions earlier. For the first
                ' column, the extra width is instead taken from the next plain column's spaces,
                ' plus the separator at CPI17.
                Dim nLen As Integer = oCol.Width
                nLen += oCol.Sum.WidthAdj
                nLen -= nLastColGap
                If oCol.Index > 0 Then
                    'Remove Last Spaces added
                    sLine = sLine.Substring(0, sLine.Length - oCol.Sum.WidthAdj)
                    nLastColGap = 0
                Else
                    nLastColGap = oCol.Sum.WidthAdj
                    If oCol.Pitch = eDotPitch.CPI17 Then
                        nLastColGap += oCol.Sum.ColumnSeparator
                    End If
                End If

                Dim bLast As Boolean = False
                Dim nColSeparator As Integer = oCol.Sum.ColumnSeparator
                ' Last column: no separator, width clamped to the rest of ReportWidth, and
                ' right-aligned text keeps its full padding because the separator shift is
                ' skipped.
                If Cols.Count - 1 = oCol.Index Then 'Last column
                    nColSeparator = 0
                    If nLen > ReportWidth - nLastWidth Then nLen = ReportWidth - nLastWidth
                    bLast = True
                End If

                ' Cropping here tests against the full nLen but cuts to nLen minus the separator;
                ' otherwise the CPI17 and compressed rules match GetExpression.
                If oCol.Sum.Pitch = eDotPitch.CPI17 Then
                    'Text cropped to nLen
                    If txt.Length > nLen Then txt = txt.Substring(0, nLen - nColSeparator)
                    'Text Align to Left or Right
                    If oCol.Sum.bRightAlignCol_v Then
                        If oCol.Sum.EscCode = eEscPrint.Compressed Then
                            txt = txt.PadLeft(oCol.Sum.GetWidthRevised(oCol.Sum.Width, eEscPrint.Normal))
                        Else
                            txt = txt.PadLeft(oCol.Sum.GetWidthRevised(oCol.Sum.Width, oCol.Sum.EscCode))
                        End If
                        If Not bLast Then txt = txt.Substring(nColSeparator) & Space(nColSeparator)
                    Else
                        If oCol.Sum.EscCode = eEscPrint.Compressed Then
                            txt = txt.PadRight(oCol.Sum.GetWidthRevised(oCol.Sum.Width, eEscPrint.Normal) - nColSeparator) & Space(nColSeparator)
                        Else
                            txt = txt.PadRight(oCol.Sum.GetWidthRevised(oCol.Sum.Width, oCol.Sum.EscCode) - nColSeparator) & Space(nColSeparator)
                        End If
                    End If
                Else
                    'Text cropped to nLen
                    If txt.Length > nLen Then
                        If oCol.Sum.EscCode = eEscPrint.Compressed Then
                            If txt.Length > oCol.Sum.Width + oCol.Sum.Width * COMPRESS_FACTOR Then
                                txt = txt.Substring(0, oCol.Sum.Width + oCol.Sum.Width * COMPRESS_FACTOR - nColSeparator)
                            End If
                        Else
                            txt = txt.Substring(0, nLen - nColSeparator)
                        End If
                    End If

                    'Text Align to Left or Right
                    If oCol.Sum.bRightAlignCol_v Then
                        txt = txt.PadLeft(oCol.Sum.GetWidthRevised(oCol.Sum.Width, oCol.Sum.EscCode))
                        If Not bLast Then txt = txt.Substring(nColSeparator) & Space(nColSeparator)
                    Else
                        txt = txt.PadRight(oCol.Sum.GetWidthRevised(oCol.Sum.Width, oCol.Sum.EscCode) - nColSeparator) & Space(nColSeparator)
                    End If
                End If
                ' Control sequences follow the Sum's style; at CPI17, compressed sums are written
                ' without them.
                If bEscCodeRemove = False Then
                    If oCol.Sum.Pitch = eDotPitch.CPI17 Then
                        Dim nLeftSpace As Integer = oCol.Sum.GetLeftSpace(txt, oCol.Sum.Width, 0)
                        If oCol.Sum.EscCode = eEscPrint.Compressed Then
                            txt = oCol.Sum.GetEscCode(txt, eEscPrint.Normal)
                        Else
                            txt = oCol.Sum.GetEscCode(txt, oCol.Sum.EscCode)
                        End If
                    Else
                        txt = oCol.Sum.GetEscCode(txt, oCol.Sum.EscCode)
                    End If
                End If
                sLine &= txt
                nFillColumn += 1
                ' Adds the Sum's width, which Clone copied from the column, toward the last-column
                ' clamp.
                nLastWidth += oCol.Sum.Width
' Non-sum columns jump here, skipping the sum formatting and the width count.
NOCOLGAP:
            Next
            txt = sLine
        End If
        Return txt
    End Function
    '------------------------------------------------------------------------
    Private IsSumText_v As Boolean = False
    ''' <summary>
    ''' True when the Sum was made by ToSumText; ToSum sets it back to False.
    ''' </summary>
    Friend ReadOnly Property IsSumText() As Boolean
        Get
            Return IsSumText_v
        End Get
    End Property
    ''' <summary>
    ''' A column is a sum column exactly when it has a Sum child.
    ''' </summary>
    Friend ReadOnly Property IsSum() As Boolean
        Get
            Return Sum IsNot Nothing
        End Get
    End Property
    ''' <summary>
    ''' Amount added to the running total by StoreSumTotal; on a Sum it is the value given to ToSum.
    ''' </summary>
    Private Value_v As Decimal = 0
    Friend Property Value() As Decimal
        Get
            Return Value_v
        End Get
        Set(ByVal value As Decimal)
            Value_v = value
        End Set
    End Property

    Private SumDisplayColmn_v As Integer = -1
    Friend Property SumDisplayColmn() As Integer
        Get
            Return SumDisplayColmn_v
        End Get
        Set(ByVal value As Integer)
            SumDisplayColmn_v = value
        End Set
    End Property
    ''' <summary>
    ''' Decimal places for the formatted total. Clone does not copy it, so ToSum sets it on the Sum
    ''' explicitly.
    ''' </summary>
    Private DecPlace_v As Integer = 2
    Friend Property DecPlace() As Integer
        Get
            Return DecPlace_v
        End Get
        Set(ByVal value As Integer)
            DecPlace_v = value
        End Set
    End Property
    ''' <summary>
    ''' Forced to False whenever the row has no columns, on both read and write; MkRunningTotal sets
    ''' it for rows with a sum column.
    ''' </summary>
    Private IsMasterSum_v As Boolean = False
    Friend Property IsMasterSum() As Boolean
        Get
            If Not Cols.Count > 0 Then IsMasterSum_v = False
            Return IsMasterSum_v
        End Get
        Set(ByVal value As Boolean)
            If Not Cols.Count > 0 Then value = False
            IsMasterSum_v = value
        End Set
    End Property
    ''' <summary>
    ''' Running total, set only by StoreSumTotal; it stays 0 until MkRunningTotal has run.
    ''' </summary>
    Private SumTotal_v As Decimal = 0
    Friend ReadOnly Property SumTotal() As Decimal
        Get
            Return SumTotal_v
        End Get
    End Property
    ''' <summary>
    ''' Sets the running total to the previous total plus this Sum's Value and stores the formatted
    ''' total in Text: a previous total of 100 and a Value of 250 give 350.
    ''' </summary>
    Private Sub StoreSumTotal(ByVal nPrevRowTot As Decimal)
        SumTotal_v = Decimal.Add(nPrevRowTot, Me.Value)
        Me.Text = FormatDec(SumTotal, Me.DecPlace)
    End Sub
    ''' <summary>
    ''' Fills running totals down a list of rows in order. For each numeric Sum in column j, the
    ''' total continues from the same column in the previous row only when that row has the same
    ''' number of columns and a Sum there; otherwise it restarts at 0. Values 100, 250 and 50 in
    ''' consecutive matching rows give 100, 350 and 400. Rows with any Sum, text or numeric, are
    ''' marked IsMasterSum, and rows without columns are skipped.
    ''' </summary>
    Friend Sub MkRunningTotal(ByVal pdList As List(Of tDosTbl))
        For i As Integer = 0 To pdList.Count - 1
            If pdList(i).Cols.Count > 0 Then
                For j As Integer = 0 To pdList(i).Cols.Count - 1
                    If pdList(i).Cols(j).IsSum Then
                        If Not pdList(i).Cols(j).IsSumText Then
                            Dim nPrevSumTotVal As Decimal = 0
                            If i > 0 AndAlso pdList(i).Cols.Count = pdList(i - 1).Cols.Count Then
                                If pdList(i - 1).Cols(j).IsSum Then
                                    nPrevSumTotVal = pdList(i - 1).Cols(j).Sum.SumTotal
                                End If
                            End If
                            pdList(i).Cols(j).Sum.StoreSumTotal(nPrevSumTotVal)
                        End If
                        pdList(i).IsMasterSum = True
                    End If
                Next
            End If
        Next
    End Sub
    '------------------------------------------------------------------------
    Public Sub Clone(ByVal oSource As tDosTbl)
        ' Copies display and layout settings from another object: text, alignment, bands, style,
        ' adjustments, separator, pitch, scale choice, value, right-align flag, width and dot-line
        ' flag. It does not copy Cols, Sum, Parent, Index, IsItColumn or DecPlace, so the copy is
        ' a single unlinked object. ToSum and ToSumText rely on it to make a Sum that mirrors its
        ' column's width and alignment flag.
        With oSource
            Me.Text = .Text
            Me.Align = .Align
            Me.DetailBand = .DetailBand
            Me.DetailBandTitle = .DetailBandTitle
            Me.EscCode = .EscCode
            Me.LeftAdj = .LeftAdj
            Me.WidthAdj = .WidthAdj
            Me.nColSeparator_v = .nColSeparator_v
            Me.Pitch = .Pitch
            Me.SkipFullCompress = .SkipFullCompress
            Me.SumDisplayColmn = .SumDisplayColmn
            Me.SummaryBand = .SummaryBand
            Me.Text = .Text
            Me.TextCase = .TextCase
            Me.UseScale1 = .UseScale1
            Me.Value = .Value
            Me.bRightAlignCol_v = .bRightAlignCol_v
            Me.nColSeparator_v = .nColSeparator_v
            Me.Pitch_v = Me.Pitch_v
            Me.Width_v = .Width_v
            ' IsDotLine is copied after Text, so a dot-line source can still pass its text to a
            ' target that is not yet a dot line.
            Me.IsDotLine = .IsDotLine
        End With
    End Sub
    Public Sub CloneDeep(ByVal oSource As tDosTbl)
        ' Copies the same settings as Clone, then rebuilds every source column as a new object
        ' from GetNew. Each column is copied recursively and gets back its Index, width,
        ' right-align flag (taken from Align = Right) and separator, and its Sum is recreated from
        ' the source Sum's value or text. New columns are appended to any already in Cols. Running
        ' totals are not copied, so MkRunningTotal must run again on the copied rows before sums
        ' are shown.
        With oSource
            Me.Text = .Text
            Me.Align = .Align
            Me.DetailBand = .DetailBand
            Me.DetailBandTitle = .DetailBandTitle
            Me.EscCode = .EscCode
            Me.LeftAdj = .LeftAdj
            Me.WidthAdj = .WidthAdj
            Me.nColSeparator_v = .nColSeparator_v
            Me.Pitch = .Pitch
            Me.SkipFullCompress = .SkipFullCompress
            Me.SumDisplayColmn = .SumDisplayColmn
            Me.SummaryBand = .SummaryBand
            Me.Text = .Text
            Me.TextCase = .TextCase
            Me.UseScale1 = .UseScale1
            Me.Value = .Value
            Me.bRightAlignCol_v = .bRightAlignCol_v
            Me.nColSeparator_v = .nColSeparator_v
            Me.Pitch_v = Me.Pitch_v
            Me.Width_v = .Width_v
            Me.IsDotLine = .IsDotLine

            If .Cols.Count > 0 Then
                For Each tblCol As tDosTbl In .Cols
                    Dim Col As tDosTbl = Me.GetNew

                    With tblCol
                        Col.CloneDeep(tblCol)
                        Col.Index = .Index
                        ' SetColumnAttribs re-clamps the width against the new column's PgWidth,
                        ' which follows the Pitch that CloneDeep has just copied.
                        Col.SetColumnAttribs(.Width, .Align = eHoriAlign.Right, .ColumnSeparator)
                        If .IsSum Then
                            If .IsSumText Then
                                Col.ToSumText(.Sum.Text, .Sum.WidthAdj, .Sum.EscCode, .Sum.Align, .Sum.TextCase)
                            Else
                                Col.ToSum(.Sum.Value, .Sum.DecPlace, .Sum.EscCode, .Sum.WidthAdj, .Sum.Align)
                            End If
                        End If
                    End With
                    Me.Cols.Add(Col)
                Next
            End If
        End With
    End Sub
    '------------------------------------------------------------------------
    Private AutoWidth_v As Boolean = False
    Friend Property AutoWidth() As Boolean
        Get
            Return AutoWidth_v
        End Get
        Set(ByVal value As Boolean)
            AutoWidth_v = value
        End Set
    End Property
    ''' <summary>
    ''' When True, drawing also outlines each text rectangle: green for rows and columns, gold for a
    ''' sum column's cell, and purple for the sum area.
    ''' </summary>
    Private HelperRectangleShow_v As Boolean = False
    Friend Property HelperRectangleShow() As Boolean
        Get
            Return HelperRectangleShow_v
        End Get
        Set(ByVal value As Boolean)
            HelperRectangleShow_v = value
        End Set
    End Property
    '------------------------------------------------------------------------
    Private Const PG_ONE36thLINE As Single = 16.66667F
    ''' <summary>
    ''' When True, the Text setter ignores new values.
    ''' </summary>
    Friend IsDotLine As Boolean = False

    ''' <summary>
    ''' Draws this row on the print page at Y and returns Y unchanged; the caller moves down between
    ''' rows.
    ''' </summary>
    Friend Function DrawMe(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Y As Integer, ByVal colo As System.Drawing.Color) As Integer
        Return DrawRow(e, Y, Me, colo)
    End Function
#Region "GRAPHIC DRAWING - CORE LOGIC"
    Private Function DrawRow(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                     ByVal Y As Integer, ByVal i As tDosTbl, ByVal colo As Color) As Integer
        ' Rows without columns draw as one string; column roots draw each column side by side.
        If i.Cols.Count <= 0 Then
            Y = i.DrawString(e, Y, colo)
        Else
            Y = i.DrawColumn(e, Y, i.Cols, colo)
        End If
        Return Y
    End Function
    Private Function DrawString(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                             ByVal Y As Integer, ByVal colo As System.Drawing.Color) As Integer
        ' Top-level rows start at the page settings' left margin plus LeftAdj, added directly as
        ' drawing units. Objects with a Parent, such as Sum children, get no LeftAdj here.
        Dim leftMargin As Integer = PgSettings.PageSettings.Margins.Left
        If Parent Is Nothing Then leftMargin += LeftAdj
        ' Compressed text is always drawn as a filled path. At CPI17 every other style is drawn
        ' that way too, unless SkipFullCompress asks for ordinary DrawString.
        If EscCode = eEscPrint.Compressed Then
            DrawString_Path(e, leftMargin, Y, colo)
        ElseIf Pitch = eDotPitch.CPI17 Then
            If SkipFullCompress Then
                Using br As New SolidBrush(colo)
                    e.Graphics.DrawString(GetText(), GetFont, br, GetRect(leftMargin, Y), Sf)
                End Using
            Else
                DrawString_Path(e, leftMargin, Y, colo)
            End If
        Else
            Using br As New SolidBrush(colo)
                e.Graphics.DrawString(GetText(), GetFont, br, GetRect(leftMargin, Y), Sf)
            End Using
        End If

        If HelperRectangleShow Then e.Graphics.DrawRectangle(System.Drawing.Pens.Green, Me.GetRect(leftMargin, Y))
        Return Y
    End Function
    Private Function DrawColumn(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                     ByVal Y As Integer, _
                                     ByVal tCols As List(Of tDosTbl), ByVal colo As System.Drawing.Color) As Integer
        ' Draws each column on one line, starting from the page's MarginBounds left edge rather
        ' than the PgSettings margin. The x position advances by each column's Width times
        ' POINTS_PER_CHAR, so columns of 10 and 20 start at left and at left + 88.6. The last
        ' column's WidthAdj is set to 1 and keeps that value after drawing. Y is returned
        ' unchanged.
        Dim i As Integer
        Dim maxLine As Integer
        Dim nRemainWd As Integer = ReportWidth
        'Column init
        Dim nLeft As Single = e.MarginBounds.Left
        Dim nTop As Single = Y
        For Each tCol As tDosTbl In tCols
            i = Y
            Dim bLast As Boolean = False
            If tCol.Index = tCols.Count - 1 Then
                bLast = True
                tCol.WidthAdj = 1
            End If

            With tCol
                If .EscCode = eEscPrint.Compressed Then
                    .DrawString_Path(e, nLeft, nTop, colo)
                ElseIf Pitch = eDotPitch.CPI17 Then
                    .DrawString_Path(e, nLeft, nTop, colo)
                Else
                    Using br As New SolidBrush(colo)
                        e.Graphics.DrawString(.GetText(), .GetFont, br, .GetRect(nLeft, nTop), .Sf)
                    End Using
                End If
                If HelperRectangleShow Then e.Graphics.DrawRectangle(System.Drawing.Pens.Green, .GetRect(nLeft, nTop))
                nLeft += .Width * POINTS_PER_CHAR
                nRemainWd = nRemainWd - .Width
            End With
            maxLine = Math.Max(maxLine, i)
        Next
        Return Y
    End Function
    '----------------------------------------------------------------------------
    Friend Function DrawSum(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                           ByVal nRunTotLoc As Integer, _
                           ByVal i As tDosTbl, ByVal colo As System.Drawing.Color) As Integer
        ' Draws the sum block for a row at nRunTotLoc and returns the y for the next line. A row
        ' without columns draws its own string and returns the same y. A column root draws a dash
        ' rule of ReportWidth characters in black with FontDefault, moves down by PG_ONE36thLINE
        ' (100 becomes 116.67, stored as 117), and then draws the sums there.
        Dim nRunTotLocNext As Integer = nRunTotLoc
        Dim DrawTheSumLine As Boolean = False
        Dim maxLine As Integer = 0
        Dim leftMargin As Integer = e.MarginBounds.Left
        If i.Cols.Count <= 0 Then
            nRunTotLocNext = i.DrawString(e, nRunTotLocNext, colo)
        Else 'print Sum with 36th Line
            If Not DrawTheSumLine Then
                If i.ReportWidth > 0 Then
                    e.Graphics.DrawString(i.Replicate(i.ReportWidth), i.FontDefault, Brushes.Black, leftMargin, nRunTotLocNext)
                Else
                    e.Graphics.DrawString(i.Replicate(), i.FontDefault, Brushes.Black, leftMargin, nRunTotLocNext)
                End If
                nRunTotLocNext += PG_ONE36thLINE
                nRunTotLocNext = i.DrawSumColumns(e, nRunTotLocNext, i.Cols, colo)
                DrawTheSumLine = True
            End If
        End If
        Return nRunTotLocNext
    End Function
    Private Function DrawSumColumns(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                     ByVal Y As Integer, _
                                     ByVal tCols As List(Of tDosTbl), ByVal colo As System.Drawing.Color) As Integer
        ' Walks the columns like DrawColumn, but draws only the Sum of each sum column, in a
        ' rectangle widened by the Sum's WidthAdj times POINTS_PER_CHAR. The Sum's GetText yields
        ' its formatted SumTotal or its text because its Parent is the column. Sums drawn as paths
        ' are filled green whatever colo is; ordinary ones use colo.
        Dim i As Integer
        Dim maxLine As Integer
        Dim nRemainWd As Integer = ReportWidth
        'Column init
        Dim nLeft As Single = e.MarginBounds.Left
        Dim nTop As Single = Y
        For Each tCol As tDosTbl In tCols
            i = Y
            Dim bLast As Boolean = False
            If tCol.Index = tCols.Count - 1 Then
                bLast = True
                tCol.WidthAdj = 1
            End If

            With tCol
                Dim rctCol As Rectangle = .GetRect(nLeft, nTop)
                If HelperRectangleShow Then e.Graphics.DrawRectangle(System.Drawing.Pens.Gold, rctCol)
                If .IsSum Then
                    With .Sum
                        rctCol.Width += .WidthAdj * POINTS_PER_CHAR
                        If .EscCode = eEscPrint.Compressed Then
                            ' Compressed sums are placed at nLeft/nTop through the Sum's own
                            ' GetRect, not the widened rctCol.
                            .DrawString_Path(e, nLeft, nTop, Color.Green)
                        ElseIf Pitch = eDotPitch.CPI17 Then
                            .DrawString_Path(e, rctCol, Color.Green, tCol.Sum)
                        Else
                            e.Graphics.DrawString(.GetText(), .GetFont, New SolidBrush(colo), rctCol, .Sf)
                        End If

                        If HelperRectangleShow Then e.Graphics.DrawRectangle(System.Drawing.Pens.Purple, rctCol)
                    End With
                End If
                nLeft += .Width * POINTS_PER_CHAR
                nRemainWd = nRemainWd - .Width
            End With
            maxLine = Math.Max(maxLine, i)
        Next
        Return Y
    End Function
    ''' <summary>
    ''' Writes the sum block to an open VB file number: a dash line of ReportWidth characters, then
    ''' GetExpressionSum with control sequences. A negative file number writes nothing.
    ''' </summary>
    Friend Sub TextFile_Sum(ByVal nFileNo As Integer)
        If nFileNo > -1 Then
            If ReportWidth > 0 Then
                PrintLine(nFileNo, Replicate(ReportWidth))
            Else
                PrintLine(nFileNo, Replicate())
            End If
            PrintLine(nFileNo, GetExpressionSum())
        End If
    End Sub

#End Region
    '------------------------------------------------------------------------
#Region "DRAW STRING BY PATH WHEN COMPRESSION"

    ''' <summary>
    ''' Same as DrawMe, except every string and column is drawn as a filled path.
    ''' </summary>
    Friend Function DrawMeBypath(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Y As Integer, ByVal colo As System.Drawing.Color) As Integer
        Return DrawRow_Path(e, Y, Me, colo)
    End Function

    Private Function DrawRow_Path(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                     ByVal Y As Integer, ByVal i As tDosTbl, ByVal colo As Color) As Integer
        ' Text rows start at MarginBounds.Left here, without LeftAdj.
        If i.Cols.Count <= 0 Then
            Dim leftMargin As Single = e.MarginBounds.Left
            Y = i.DrawString_Path(e, leftMargin, Y, colo)
        Else
            Y = i.DrawColumn_Path(e, Y, i.Cols, colo)
        End If
        Return Y
    End Function
    ''' <summary>
    ''' Renders GetText as a GraphicsPath laid out in GetRect with Sf alignment and filled with
    ''' colo, or red when colo is Color.Empty. AddString takes fnt.Size as an em size in world units
    ''' rather than points, so the glyphs differ in size from DrawString with the same Font.
    ''' </summary>
    Private Function DrawString_Path(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal x As Integer, ByVal Y As Integer, ByVal colo As System.Drawing.Color) As Integer
        If colo = Color.Empty Then colo = Color.Red

        Using gp As New System.Drawing.Drawing2D.GraphicsPath, fnt As Font = Me.GetFont(), fmt As System.Drawing.StringFormat = Sf, br As New System.Drawing.SolidBrush(colo)
            gp.AddString(GetText(), fnt.FontFamily, fnt.Style, fnt.Size, GetRect(x, Y), fmt)
            e.Graphics.FillPath(br, gp)
        End Using
        Return Y
    End Function
    ''' <summary>
    ''' Path drawing for another object, such as a Sum, into a rectangle the caller supplies. When
    ''' oDosTbl is Nothing nothing is drawn, and the rectangle's top is returned either way.
    ''' </summary>
    Private Function DrawString_Path(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal rct As System.Drawing.Rectangle, ByVal colo As System.Drawing.Color, ByVal oDosTbl As tDosTbl) As Integer
        If oDosTbl IsNot Nothing Then
            If colo = Color.Empty Then colo = Color.Red
            Using gp As New System.Drawing.Drawing2D.GraphicsPath
                gp.AddString(oDosTbl.GetText(), oDosTbl.GetFont.FontFamily, oDosTbl.GetFont.Style, oDosTbl.GetFont.Size, rct, oDosTbl.Sf)
                e.Graphics.FillPath(New System.Drawing.SolidBrush(colo), gp)
            End Using
        End If
        Return rct.Y
    End Function
    Private Function DrawColumn_Path(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                     ByVal Y As Integer, _
                                     ByVal tCols As List(Of tDosTbl), ByVal colo As System.Drawing.Color) As Integer
        ' Draws each column as a red filled path whatever colo is. Columns are sized and advanced
        ' by scale per character instead of POINTS_PER_CHAR, so they spread across the printable
        ' width for the current pitch. Y is returned unchanged.
        Dim i As Integer
        Dim maxLine As Integer
        'Column init
        Dim nLeft As Single = e.MarginBounds.Left
        Dim nTop As Single = Y
        For Each tCol As tDosTbl In tCols
            i = Y
            With tCol
                Using gp As New System.Drawing.Drawing2D.GraphicsPath
                    Dim rctFont As Rectangle = .GetRect_Path(nLeft, nTop)
                    gp.AddString(.GetText(), .GetFont.FontFamily, .GetFont.Style, .GetFont.Size, .GetRect_Path(nLeft, nTop), .Sf)
                    e.Graphics.FillPath(New System.Drawing.SolidBrush(Color.Red), gp)
                    nLeft += .Width * .scale
                End Using
            End With
            maxLine = Math.Max(maxLine, i)
        Next
        Return Y
    End Function
    ''' <summary>
    ''' Drawing units per character: the paper width less both margins, divided by PgWidth. With a
    ''' paper width of 850 and margins of 25, CPI10 gives 800 / 80 = 10, and CPI17 gives 800 / 136 =
    ''' 5.88.
    ''' </summary>
    Private ReadOnly Property scale() As Single
        Get
            Dim nWd As Integer = PgSettings.PageSettings.PaperSize.Width - PgSettings.PageSettings.Margins.Left - PgSettings.PageSettings.Margins.Right
            Dim retVal As Single = (nWd / PgWidth)
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Width is Width characters times scale, and height is 20 units. Unlike GetRect it uses Width
    ''' directly and leaves out WidthAdj, so an object whose Width is 0 gets a zero-width rectangle.
    ''' </summary>
    Friend Function GetRect_Path(ByVal leftMargin As Single, ByVal Y As Single) As Rectangle
        Dim ratio As Single = Me.scale
        Dim retRct As Rectangle = New Rectangle(leftMargin, Y, (Width * ratio), 20)
        Return retRct
    End Function
    Friend Function RemoveEscChars(ByVal txt As String) As String
        Return DOS.RemoveEscChars(txt)
    End Function
#End Region
End Class

End Namespace
